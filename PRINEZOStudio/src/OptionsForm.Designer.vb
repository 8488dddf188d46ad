Partial Class OptionsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents LabelLocationOfMOPSDLL As System.Windows.Forms.Label
    Friend WithEvents TBLocationOfMOPSDLL As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDLLPath As System.Windows.Forms.Button
    Friend WithEvents ButtonWorkingDirectory As System.Windows.Forms.Button
    Friend WithEvents TBWorkingDirectory As System.Windows.Forms.TextBox
    Friend WithEvents LabelWorkingDirectory As System.Windows.Forms.Label
    Friend WithEvents CBSepDirs As System.Windows.Forms.CheckBox
    Friend WithEvents LabelVersion1 As System.Windows.Forms.Label
    Friend WithEvents LMOPSDLLVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCtrlVersion1 As System.Windows.Forms.Label
    Friend WithEvents LMOPSCtrlVersion As System.Windows.Forms.Label
    Friend WithEvents GroupBoxGeneral1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxGeneral2 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPageAMPL As System.Windows.Forms.TabPage
    Friend WithEvents LabelAMPLEXE As System.Windows.Forms.Label
    Friend WithEvents LabelMOPSAMPLEXE As System.Windows.Forms.Label
    Friend WithEvents ButtonAMPLEXE As System.Windows.Forms.Button
    Friend WithEvents ButtonMOPSAMPLEXE As System.Windows.Forms.Button
    Friend WithEvents TBLocationOfAMPLEXE As System.Windows.Forms.TextBox
    Friend WithEvents TBLocationOfMOPSAMPLEXE As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxAMPL As System.Windows.Forms.GroupBox
    Friend WithEvents LabelBufferMaxSize As System.Windows.Forms.Label
    Friend WithEvents TBAMPLBufferMaxSize As System.Windows.Forms.TextBox
    Friend WithEvents TabPageMathProg As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxMathProg As System.Windows.Forms.GroupBox
    Friend WithEvents TBMPBufferMaxSize As System.Windows.Forms.TextBox
    Friend WithEvents LabelBuffer As System.Windows.Forms.Label
    Friend WithEvents TBLocationOfMathProgDLL As System.Windows.Forms.TextBox
    Friend WithEvents ButtonMathProgDLL As System.Windows.Forms.Button
    Friend WithEvents LabelMathProgDLL As System.Windows.Forms.Label
    Friend WithEvents CBUseGNUAsDefault As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxGeneral3 As System.Windows.Forms.GroupBox
    Friend WithEvents CBCheckUpdates As System.Windows.Forms.CheckBox
    Friend WithEvents CBWriteSolSum As System.Windows.Forms.CheckBox
    Friend WithEvents CBLoadFirstLines As System.Windows.Forms.CheckBox
    Friend WithEvents NUDLoadFirstMBs As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelLines As System.Windows.Forms.Label
    Friend WithEvents LabelDefault As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageGeneral = New System.Windows.Forms.TabPage
        Me.LMOPSCtrlVersion = New System.Windows.Forms.Label
        Me.LabelCtrlVersion1 = New System.Windows.Forms.Label
        Me.LMOPSDLLVersion = New System.Windows.Forms.Label
        Me.LabelVersion1 = New System.Windows.Forms.Label
        Me.CBSepDirs = New System.Windows.Forms.CheckBox
        Me.ButtonWorkingDirectory = New System.Windows.Forms.Button
        Me.TBWorkingDirectory = New System.Windows.Forms.TextBox
        Me.LabelWorkingDirectory = New System.Windows.Forms.Label
        Me.ButtonDLLPath = New System.Windows.Forms.Button
        Me.TBLocationOfMOPSDLL = New System.Windows.Forms.TextBox
        Me.LabelLocationOfMOPSDLL = New System.Windows.Forms.Label
        Me.GroupBoxGeneral1 = New System.Windows.Forms.GroupBox
        Me.GroupBoxGeneral2 = New System.Windows.Forms.GroupBox
        Me.GroupBoxGeneral3 = New System.Windows.Forms.GroupBox
        Me.NUDLoadFirstMBs = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.CBLoadFirstLines = New System.Windows.Forms.CheckBox
        Me.CBWriteSolSum = New System.Windows.Forms.CheckBox
        Me.CBCheckUpdates = New System.Windows.Forms.CheckBox
        Me.TabPageAMPL = New System.Windows.Forms.TabPage
        Me.GroupBoxAMPL = New System.Windows.Forms.GroupBox
        Me.LabelDefault = New System.Windows.Forms.Label
        Me.TBAMPLBufferMaxSize = New System.Windows.Forms.TextBox
        Me.LabelBufferMaxSize = New System.Windows.Forms.Label
        Me.ButtonMOPSAMPLEXE = New System.Windows.Forms.Button
        Me.TBLocationOfMOPSAMPLEXE = New System.Windows.Forms.TextBox
        Me.LabelMOPSAMPLEXE = New System.Windows.Forms.Label
        Me.TBLocationOfAMPLEXE = New System.Windows.Forms.TextBox
        Me.ButtonAMPLEXE = New System.Windows.Forms.Button
        Me.LabelAMPLEXE = New System.Windows.Forms.Label
        Me.TabPageMathProg = New System.Windows.Forms.TabPage
        Me.GroupBoxMathProg = New System.Windows.Forms.GroupBox
        Me.CBUseGNUAsDefault = New System.Windows.Forms.CheckBox
        Me.TBMPBufferMaxSize = New System.Windows.Forms.TextBox
        Me.LabelBuffer = New System.Windows.Forms.Label
        Me.TBLocationOfMathProgDLL = New System.Windows.Forms.TextBox
        Me.ButtonMathProgDLL = New System.Windows.Forms.Button
        Me.LabelMathProgDLL = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.LabelLines = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPageGeneral.SuspendLayout()
        Me.GroupBoxGeneral3.SuspendLayout()
        CType(Me.NUDLoadFirstMBs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAMPL.SuspendLayout()
        Me.GroupBoxAMPL.SuspendLayout()
        Me.TabPageMathProg.SuspendLayout()
        Me.GroupBoxMathProg.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageGeneral)
        Me.TabControl1.Controls.Add(Me.TabPageAMPL)
        Me.TabControl1.Controls.Add(Me.TabPageMathProg)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(500, 280)
        Me.TabControl1.TabIndex = 0
        '
        'TabPageGeneral
        '
        Me.TabPageGeneral.Controls.Add(Me.LMOPSCtrlVersion)
        Me.TabPageGeneral.Controls.Add(Me.LabelCtrlVersion1)
        Me.TabPageGeneral.Controls.Add(Me.LMOPSDLLVersion)
        Me.TabPageGeneral.Controls.Add(Me.LabelVersion1)
        Me.TabPageGeneral.Controls.Add(Me.CBSepDirs)
        Me.TabPageGeneral.Controls.Add(Me.ButtonWorkingDirectory)
        Me.TabPageGeneral.Controls.Add(Me.TBWorkingDirectory)
        Me.TabPageGeneral.Controls.Add(Me.LabelWorkingDirectory)
        Me.TabPageGeneral.Controls.Add(Me.ButtonDLLPath)
        Me.TabPageGeneral.Controls.Add(Me.TBLocationOfMOPSDLL)
        Me.TabPageGeneral.Controls.Add(Me.LabelLocationOfMOPSDLL)
        Me.TabPageGeneral.Controls.Add(Me.GroupBoxGeneral1)
        Me.TabPageGeneral.Controls.Add(Me.GroupBoxGeneral2)
        Me.TabPageGeneral.Controls.Add(Me.GroupBoxGeneral3)
        Me.TabPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.TabPageGeneral.Name = "TabPageGeneral"
        Me.TabPageGeneral.Size = New System.Drawing.Size(492, 254)
        Me.TabPageGeneral.TabIndex = 0
        Me.TabPageGeneral.Text = "General"
        Me.TabPageGeneral.UseVisualStyleBackColor = True
        '
        'LMOPSCtrlVersion
        '
        Me.LMOPSCtrlVersion.Location = New System.Drawing.Point(136, 72)
        Me.LMOPSCtrlVersion.Name = "LMOPSCtrlVersion"
        Me.LMOPSCtrlVersion.Size = New System.Drawing.Size(344, 16)
        Me.LMOPSCtrlVersion.TabIndex = 14
        Me.LMOPSCtrlVersion.Text = "Unknown"
        '
        'LabelCtrlVersion1
        '
        Me.LabelCtrlVersion1.Location = New System.Drawing.Point(8, 72)
        Me.LabelCtrlVersion1.Name = "LabelCtrlVersion1"
        Me.LabelCtrlVersion1.Size = New System.Drawing.Size(128, 16)
        Me.LabelCtrlVersion1.TabIndex = 13
        Me.LabelCtrlVersion1.Text = "PRINEZO COM Version:"
        '
        'LMOPSDLLVersion
        '
        Me.LMOPSDLLVersion.Location = New System.Drawing.Point(136, 48)
        Me.LMOPSDLLVersion.Name = "LMOPSDLLVersion"
        Me.LMOPSDLLVersion.Size = New System.Drawing.Size(344, 16)
        Me.LMOPSDLLVersion.TabIndex = 12
        Me.LMOPSDLLVersion.Text = "Unknown"
        '
        'LabelVersion1
        '
        Me.LabelVersion1.Location = New System.Drawing.Point(8, 48)
        Me.LabelVersion1.Name = "LabelVersion1"
        Me.LabelVersion1.Size = New System.Drawing.Size(128, 16)
        Me.LabelVersion1.TabIndex = 11
        Me.LabelVersion1.Text = "PRINEZO.DLL Version:"
        '
        'CBSepDirs
        '
        Me.CBSepDirs.Location = New System.Drawing.Point(8, 115)
        Me.CBSepDirs.Name = "CBSepDirs"
        Me.CBSepDirs.Size = New System.Drawing.Size(440, 16)
        Me.CBSepDirs.TabIndex = 10
        Me.CBSepDirs.Text = "Create new, separate directories for each model below the model default directory" & _
            "."
        '
        'ButtonWorkingDirectory
        '
        Me.ButtonWorkingDirectory.Location = New System.Drawing.Point(456, 139)
        Me.ButtonWorkingDirectory.Name = "ButtonWorkingDirectory"
        Me.ButtonWorkingDirectory.Size = New System.Drawing.Size(24, 20)
        Me.ButtonWorkingDirectory.TabIndex = 8
        Me.ButtonWorkingDirectory.Text = "..."
        '
        'TBWorkingDirectory
        '
        Me.TBWorkingDirectory.Location = New System.Drawing.Point(136, 139)
        Me.TBWorkingDirectory.Name = "TBWorkingDirectory"
        Me.TBWorkingDirectory.Size = New System.Drawing.Size(312, 20)
        Me.TBWorkingDirectory.TabIndex = 7
        Me.TBWorkingDirectory.Text = "c:\"
        '
        'LabelWorkingDirectory
        '
        Me.LabelWorkingDirectory.Location = New System.Drawing.Point(8, 139)
        Me.LabelWorkingDirectory.Name = "LabelWorkingDirectory"
        Me.LabelWorkingDirectory.Size = New System.Drawing.Size(128, 20)
        Me.LabelWorkingDirectory.TabIndex = 6
        Me.LabelWorkingDirectory.Text = "Model Default Directory:"
        Me.LabelWorkingDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonDLLPath
        '
        Me.ButtonDLLPath.Location = New System.Drawing.Point(456, 16)
        Me.ButtonDLLPath.Name = "ButtonDLLPath"
        Me.ButtonDLLPath.Size = New System.Drawing.Size(24, 20)
        Me.ButtonDLLPath.TabIndex = 4
        Me.ButtonDLLPath.Text = "..."
        '
        'TBLocationOfMOPSDLL
        '
        Me.TBLocationOfMOPSDLL.Location = New System.Drawing.Point(136, 16)
        Me.TBLocationOfMOPSDLL.Name = "TBLocationOfMOPSDLL"
        Me.TBLocationOfMOPSDLL.Size = New System.Drawing.Size(312, 20)
        Me.TBLocationOfMOPSDLL.TabIndex = 2
        Me.TBLocationOfMOPSDLL.Text = "prinezo.dll"
        '
        'LabelLocationOfMOPSDLL
        '
        Me.LabelLocationOfMOPSDLL.Location = New System.Drawing.Point(8, 16)
        Me.LabelLocationOfMOPSDLL.Name = "LabelLocationOfMOPSDLL"
        Me.LabelLocationOfMOPSDLL.Size = New System.Drawing.Size(128, 20)
        Me.LabelLocationOfMOPSDLL.TabIndex = 0
        Me.LabelLocationOfMOPSDLL.Text = "Location of PRINEZO.DLL:"
        Me.LabelLocationOfMOPSDLL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxGeneral1
        '
        Me.GroupBoxGeneral1.Location = New System.Drawing.Point(2, -3)
        Me.GroupBoxGeneral1.Name = "GroupBoxGeneral1"
        Me.GroupBoxGeneral1.Size = New System.Drawing.Size(488, 104)
        Me.GroupBoxGeneral1.TabIndex = 15
        Me.GroupBoxGeneral1.TabStop = False
        '
        'GroupBoxGeneral2
        '
        Me.GroupBoxGeneral2.Location = New System.Drawing.Point(2, 97)
        Me.GroupBoxGeneral2.Name = "GroupBoxGeneral2"
        Me.GroupBoxGeneral2.Size = New System.Drawing.Size(488, 72)
        Me.GroupBoxGeneral2.TabIndex = 17
        Me.GroupBoxGeneral2.TabStop = False
        '
        'GroupBoxGeneral3
        '
        Me.GroupBoxGeneral3.Controls.Add(Me.LabelLines)
        Me.GroupBoxGeneral3.Controls.Add(Me.NUDLoadFirstMBs)
        Me.GroupBoxGeneral3.Controls.Add(Me.Label1)
        Me.GroupBoxGeneral3.Controls.Add(Me.CBLoadFirstLines)
        Me.GroupBoxGeneral3.Controls.Add(Me.CBWriteSolSum)
        Me.GroupBoxGeneral3.Controls.Add(Me.CBCheckUpdates)
        Me.GroupBoxGeneral3.Location = New System.Drawing.Point(2, 165)
        Me.GroupBoxGeneral3.Name = "GroupBoxGeneral3"
        Me.GroupBoxGeneral3.Size = New System.Drawing.Size(488, 86)
        Me.GroupBoxGeneral3.TabIndex = 18
        Me.GroupBoxGeneral3.TabStop = False
        '
        'NUDLoadFirstMBs
        '
        Me.NUDLoadFirstMBs.Location = New System.Drawing.Point(259, 59)
        Me.NUDLoadFirstMBs.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUDLoadFirstMBs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDLoadFirstMBs.Name = "NUDLoadFirstMBs"
        Me.NUDLoadFirstMBs.Size = New System.Drawing.Size(67, 20)
        Me.NUDLoadFirstMBs.TabIndex = 24
        Me.NUDLoadFirstMBs.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(328, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "MB"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBLoadFirstLines
        '
        Me.CBLoadFirstLines.Location = New System.Drawing.Point(6, 61)
        Me.CBLoadFirstLines.Name = "CBLoadFirstLines"
        Me.CBLoadFirstLines.Size = New System.Drawing.Size(110, 18)
        Me.CBLoadFirstLines.TabIndex = 21
        Me.CBLoadFirstLines.Text = "Load only the first"
        Me.CBLoadFirstLines.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CBWriteSolSum
        '
        Me.CBWriteSolSum.Location = New System.Drawing.Point(6, 37)
        Me.CBWriteSolSum.Name = "CBWriteSolSum"
        Me.CBWriteSolSum.Size = New System.Drawing.Size(440, 16)
        Me.CBWriteSolSum.TabIndex = 20
        Me.CBWriteSolSum.Text = "Write out solution summaries"
        '
        'CBCheckUpdates
        '
        Me.CBCheckUpdates.Location = New System.Drawing.Point(6, 13)
        Me.CBCheckUpdates.Name = "CBCheckUpdates"
        Me.CBCheckUpdates.Size = New System.Drawing.Size(440, 16)
        Me.CBCheckUpdates.TabIndex = 19
        Me.CBCheckUpdates.Text = "Check for updates at startup of PRINEZO Studio"
        '
        'TabPageAMPL
        '
        Me.TabPageAMPL.Controls.Add(Me.GroupBoxAMPL)
        Me.TabPageAMPL.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAMPL.Name = "TabPageAMPL"
        Me.TabPageAMPL.Size = New System.Drawing.Size(492, 254)
        Me.TabPageAMPL.TabIndex = 1
        Me.TabPageAMPL.Text = "AMPL"
        Me.TabPageAMPL.UseVisualStyleBackColor = True
        '
        'GroupBoxAMPL
        '
        Me.GroupBoxAMPL.Controls.Add(Me.LabelDefault)
        Me.GroupBoxAMPL.Controls.Add(Me.TBAMPLBufferMaxSize)
        Me.GroupBoxAMPL.Controls.Add(Me.LabelBufferMaxSize)
        Me.GroupBoxAMPL.Controls.Add(Me.ButtonMOPSAMPLEXE)
        Me.GroupBoxAMPL.Controls.Add(Me.TBLocationOfMOPSAMPLEXE)
        Me.GroupBoxAMPL.Controls.Add(Me.LabelMOPSAMPLEXE)
        Me.GroupBoxAMPL.Controls.Add(Me.TBLocationOfAMPLEXE)
        Me.GroupBoxAMPL.Controls.Add(Me.ButtonAMPLEXE)
        Me.GroupBoxAMPL.Controls.Add(Me.LabelAMPLEXE)
        Me.GroupBoxAMPL.Location = New System.Drawing.Point(2, 0)
        Me.GroupBoxAMPL.Name = "GroupBoxAMPL"
        Me.GroupBoxAMPL.Size = New System.Drawing.Size(488, 120)
        Me.GroupBoxAMPL.TabIndex = 19
        Me.GroupBoxAMPL.TabStop = False
        '
        'LabelDefault
        '
        Me.LabelDefault.Location = New System.Drawing.Point(264, 88)
        Me.LabelDefault.Name = "LabelDefault"
        Me.LabelDefault.Size = New System.Drawing.Size(96, 16)
        Me.LabelDefault.TabIndex = 24
        Me.LabelDefault.Text = "(Default 2 MB)"
        Me.LabelDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBAMPLBufferMaxSize
        '
        Me.TBAMPLBufferMaxSize.Location = New System.Drawing.Point(200, 88)
        Me.TBAMPLBufferMaxSize.Name = "TBAMPLBufferMaxSize"
        Me.TBAMPLBufferMaxSize.Size = New System.Drawing.Size(56, 20)
        Me.TBAMPLBufferMaxSize.TabIndex = 23
        Me.TBAMPLBufferMaxSize.Text = "TextBox1"
        '
        'LabelBufferMaxSize
        '
        Me.LabelBufferMaxSize.Location = New System.Drawing.Point(8, 88)
        Me.LabelBufferMaxSize.Name = "LabelBufferMaxSize"
        Me.LabelBufferMaxSize.Size = New System.Drawing.Size(184, 20)
        Me.LabelBufferMaxSize.TabIndex = 22
        Me.LabelBufferMaxSize.Text = "Size of AMPL output buffer in bytes:"
        Me.LabelBufferMaxSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonMOPSAMPLEXE
        '
        Me.ButtonMOPSAMPLEXE.Location = New System.Drawing.Point(456, 53)
        Me.ButtonMOPSAMPLEXE.Name = "ButtonMOPSAMPLEXE"
        Me.ButtonMOPSAMPLEXE.Size = New System.Drawing.Size(24, 20)
        Me.ButtonMOPSAMPLEXE.TabIndex = 21
        Me.ButtonMOPSAMPLEXE.Text = "..."
        '
        'TBLocationOfMOPSAMPLEXE
        '
        Me.TBLocationOfMOPSAMPLEXE.Location = New System.Drawing.Point(160, 53)
        Me.TBLocationOfMOPSAMPLEXE.Name = "TBLocationOfMOPSAMPLEXE"
        Me.TBLocationOfMOPSAMPLEXE.Size = New System.Drawing.Size(288, 20)
        Me.TBLocationOfMOPSAMPLEXE.TabIndex = 20
        Me.TBLocationOfMOPSAMPLEXE.Text = "mopsampl.exe"
        '
        'LabelMOPSAMPLEXE
        '
        Me.LabelMOPSAMPLEXE.Location = New System.Drawing.Point(8, 53)
        Me.LabelMOPSAMPLEXE.Name = "LabelMOPSAMPLEXE"
        Me.LabelMOPSAMPLEXE.Size = New System.Drawing.Size(160, 20)
        Me.LabelMOPSAMPLEXE.TabIndex = 19
        Me.LabelMOPSAMPLEXE.Text = "Location of MOPSAMPL.EXE:"
        Me.LabelMOPSAMPLEXE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBLocationOfAMPLEXE
        '
        Me.TBLocationOfAMPLEXE.Location = New System.Drawing.Point(160, 16)
        Me.TBLocationOfAMPLEXE.Name = "TBLocationOfAMPLEXE"
        Me.TBLocationOfAMPLEXE.Size = New System.Drawing.Size(288, 20)
        Me.TBLocationOfAMPLEXE.TabIndex = 4
        Me.TBLocationOfAMPLEXE.Text = "ampl.exe"
        '
        'ButtonAMPLEXE
        '
        Me.ButtonAMPLEXE.Location = New System.Drawing.Point(456, 16)
        Me.ButtonAMPLEXE.Name = "ButtonAMPLEXE"
        Me.ButtonAMPLEXE.Size = New System.Drawing.Size(24, 20)
        Me.ButtonAMPLEXE.TabIndex = 18
        Me.ButtonAMPLEXE.Text = "..."
        '
        'LabelAMPLEXE
        '
        Me.LabelAMPLEXE.Location = New System.Drawing.Point(8, 16)
        Me.LabelAMPLEXE.Name = "LabelAMPLEXE"
        Me.LabelAMPLEXE.Size = New System.Drawing.Size(124, 20)
        Me.LabelAMPLEXE.TabIndex = 17
        Me.LabelAMPLEXE.Text = "Location of AMPL.EXE:"
        Me.LabelAMPLEXE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageMathProg
        '
        Me.TabPageMathProg.Controls.Add(Me.GroupBoxMathProg)
        Me.TabPageMathProg.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMathProg.Name = "TabPageMathProg"
        Me.TabPageMathProg.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMathProg.Size = New System.Drawing.Size(492, 254)
        Me.TabPageMathProg.TabIndex = 2
        Me.TabPageMathProg.Text = "MathProg"
        Me.TabPageMathProg.UseVisualStyleBackColor = True
        '
        'GroupBoxMathProg
        '
        Me.GroupBoxMathProg.Controls.Add(Me.CBUseGNUAsDefault)
        Me.GroupBoxMathProg.Controls.Add(Me.TBMPBufferMaxSize)
        Me.GroupBoxMathProg.Controls.Add(Me.LabelBuffer)
        Me.GroupBoxMathProg.Controls.Add(Me.TBLocationOfMathProgDLL)
        Me.GroupBoxMathProg.Controls.Add(Me.ButtonMathProgDLL)
        Me.GroupBoxMathProg.Controls.Add(Me.LabelMathProgDLL)
        Me.GroupBoxMathProg.Location = New System.Drawing.Point(2, 2)
        Me.GroupBoxMathProg.Name = "GroupBoxMathProg"
        Me.GroupBoxMathProg.Size = New System.Drawing.Size(488, 118)
        Me.GroupBoxMathProg.TabIndex = 20
        Me.GroupBoxMathProg.TabStop = False
        '
        'CBUseGNUAsDefault
        '
        Me.CBUseGNUAsDefault.Location = New System.Drawing.Point(11, 56)
        Me.CBUseGNUAsDefault.Name = "CBUseGNUAsDefault"
        Me.CBUseGNUAsDefault.Size = New System.Drawing.Size(440, 16)
        Me.CBUseGNUAsDefault.TabIndex = 24
        Me.CBUseGNUAsDefault.Text = "Use MathProg as default for AMPL models at program startup."
        '
        'TBMPBufferMaxSize
        '
        Me.TBMPBufferMaxSize.Enabled = False
        Me.TBMPBufferMaxSize.Location = New System.Drawing.Point(379, 86)
        Me.TBMPBufferMaxSize.Name = "TBMPBufferMaxSize"
        Me.TBMPBufferMaxSize.Size = New System.Drawing.Size(69, 20)
        Me.TBMPBufferMaxSize.TabIndex = 23
        '
        'LabelBuffer
        '
        Me.LabelBuffer.Location = New System.Drawing.Point(8, 86)
        Me.LabelBuffer.Name = "LabelBuffer"
        Me.LabelBuffer.Size = New System.Drawing.Size(391, 20)
        Me.LabelBuffer.TabIndex = 22
        Me.LabelBuffer.Text = "Size of MathProg output buffer in bytes (the same as AMPL output buffer):"
        Me.LabelBuffer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBLocationOfMathProgDLL
        '
        Me.TBLocationOfMathProgDLL.Location = New System.Drawing.Point(160, 16)
        Me.TBLocationOfMathProgDLL.Name = "TBLocationOfMathProgDLL"
        Me.TBLocationOfMathProgDLL.Size = New System.Drawing.Size(288, 20)
        Me.TBLocationOfMathProgDLL.TabIndex = 4
        Me.TBLocationOfMathProgDLL.Text = "mathprog.dll"
        '
        'ButtonMathProgDLL
        '
        Me.ButtonMathProgDLL.Location = New System.Drawing.Point(456, 16)
        Me.ButtonMathProgDLL.Name = "ButtonMathProgDLL"
        Me.ButtonMathProgDLL.Size = New System.Drawing.Size(24, 20)
        Me.ButtonMathProgDLL.TabIndex = 18
        Me.ButtonMathProgDLL.Text = "..."
        '
        'LabelMathProgDLL
        '
        Me.LabelMathProgDLL.Location = New System.Drawing.Point(8, 16)
        Me.LabelMathProgDLL.Name = "LabelMathProgDLL"
        Me.LabelMathProgDLL.Size = New System.Drawing.Size(146, 20)
        Me.LabelMathProgDLL.TabIndex = 17
        Me.LabelMathProgDLL.Text = "Location of MathProg.DLL:"
        Me.LabelMathProgDLL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(296, 296)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(96, 24)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(408, 296)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(96, 24)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Cancel"
        '
        'LabelLines
        '
        Me.LabelLines.Location = New System.Drawing.Point(108, 59)
        Me.LabelLines.Name = "LabelLines"
        Me.LabelLines.Size = New System.Drawing.Size(151, 18)
        Me.LabelLines.TabIndex = 25
        Me.LabelLines.Text = "trnhjdhnrd"
        Me.LabelLines.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OptionsForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(514, 327)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageGeneral.ResumeLayout(False)
        Me.TabPageGeneral.PerformLayout()
        Me.GroupBoxGeneral3.ResumeLayout(False)
        CType(Me.NUDLoadFirstMBs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAMPL.ResumeLayout(False)
        Me.GroupBoxAMPL.ResumeLayout(False)
        Me.GroupBoxAMPL.PerformLayout()
        Me.TabPageMathProg.ResumeLayout(False)
        Me.GroupBoxMathProg.ResumeLayout(False)
        Me.GroupBoxMathProg.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
