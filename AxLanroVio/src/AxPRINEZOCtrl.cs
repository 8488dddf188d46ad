namespace AxLanroVio
{
    using System.Windows.Forms;

    /// <summary>
    /// Windows Forms host of the engine's ActiveX control PRINEZOCtrl. It only hosts the control;
    /// the control's events reach .NET through AxPRINEZOCtrlEventMulticaster.
    /// </summary>
    [System.ComponentModel.DesignTimeVisible(true)]
    public class AxPRINEZOCtrl : AxHost
    {
        public AxPRINEZOCtrl() : base("4B2E8C5A-7D1F-4E39-A6B0-3C9D2F8E1A57")
        {
        }
    }
}
