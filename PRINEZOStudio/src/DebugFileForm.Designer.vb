<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DebugFileForm
    Inherits TD.SandDock.TabbedDocument

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitterMiddle As System.Windows.Forms.Splitter
    Friend WithEvents LabelSelectSecond As System.Windows.Forms.Label

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DebugFileForm))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SplitterMiddle = New System.Windows.Forms.Splitter
        Me.LabelSelectSecond = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SplitterMiddle)
        Me.Panel1.Controls.Add(Me.LabelSelectSecond)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(692, 348)
        Me.Panel1.TabIndex = 16
        '
        'SplitterMiddle
        '
        Me.SplitterMiddle.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SplitterMiddle.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMiddle.Name = "SplitterMiddle"
        Me.SplitterMiddle.Size = New System.Drawing.Size(4, 348)
        Me.SplitterMiddle.TabIndex = 0
        Me.SplitterMiddle.TabStop = False
        Me.SplitterMiddle.Visible = False
        '
        'LabelSelectSecond
        '
        Me.LabelSelectSecond.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSelectSecond.Location = New System.Drawing.Point(320, 292)
        Me.LabelSelectSecond.Name = "LabelSelectSecond"
        Me.LabelSelectSecond.Size = New System.Drawing.Size(108, 16)
        Me.LabelSelectSecond.TabIndex = 14
        Me.LabelSelectSecond.Text = "Select second file to show here."
        Me.LabelSelectSecond.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelSelectSecond.Visible = False
        '
        'DebugFileForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(692, 348)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "DebugFileForm"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#Region "SyntaxEdit Initialization"

    Public Delegate Sub SetHSyntaxEditFocus()
    Public WithEvents PrinezoSyntaxEditDEBUG As New PRINEZOEditor.Editor.SyntaxEdit

#End Region

End Class
