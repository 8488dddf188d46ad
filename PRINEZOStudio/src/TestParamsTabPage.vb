Option Strict On
Public Class TestParamsTabPage
    Inherits PrinezoTabPage
    ''' <summary>
    ''' TestParamsTabPage constructor
    ''' </summary>
    ''' <remarks>specifies that the tabpage contains an OtherControl</remarks>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private m_ModelOwner As CModel
    Public Property ModelOwner() As CModel
        Get
            Return Me.m_ModelOwner
        End Get
        Set(ByVal value As CModel)
            Me.m_ModelOwner = value
        End Set
    End Property

    'Removes the name of all non-default PRINEZOProfiles in the model and all items for those profiles from the ModelOwner.ColFileItems
    Private Sub ClearNonDefaultProfilesAndItems(ByRef colProfiles As Collection)
        Dim FItem As CFileItem
        Dim Profile As CPrinezoProfile

        For Each Profile In colProfiles
            If Not Profile.IsDefaultProfile Then
                'delete cof file
                If System.IO.File.Exists(Profile.IPSFileName) Then System.IO.File.Delete(Profile.IPSFileName)
                If System.IO.File.Exists(Profile.LPSFileName) Then System.IO.File.Delete(Profile.LPSFileName)
                If System.IO.File.Exists(Profile.MSSFileName) Then System.IO.File.Delete(Profile.MSSFileName)
                If System.IO.File.Exists(Profile.STAFileName) Then System.IO.File.Delete(Profile.STAFileName)
                If System.IO.File.Exists(Profile.PROFileName) Then System.IO.File.Delete(Profile.PROFileName)
                'remove profile from series
                colProfiles.Remove(Profile.NameOfProfile)
            End If
        Next
        For Each FItem In Me.ModelOwner.colFileItems
            If Not FItem.BindToDefaultProfile Then
                FItem.Owner.TabPages.Remove(FItem) 'remove tabpage from dockcontainer
                If Me.ModelOwner.colFileItems.Contains(FItem.Text) Then
                    Me.ModelOwner.colFileItems.Remove(FItem.Text)
                    FItem.Dispose()
                End If
            End If
        Next
    End Sub
    Private Sub ClearReportDGVGrid()
        ' clear all rows in parameter report
        Do Until Me.ModelOwner.ModelForm.m_fParamReportTabPage.DGVParamReport.RowCount < 1
            Me.ModelOwner.ModelForm.m_fParamReportTabPage.DGVParamReport.Rows.RemoveAt(Me.ModelOwner.ModelForm.m_fParamReportTabPage.DGVParamReport.RowCount - 1)
        Loop
    End Sub

    Private Sub BtnRunTests_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRunTests.Click

        If Me.ModelOwner.m_sFileNameModel Is Nothing Then
            ' If no filename exists, the PRINEZO file has never been saved before
            ' need to ask for a name
            ' Cancel was pressed
            If Not Me.ModelOwner.SaveModel(True) Then Exit Sub
        End If

        'Warning Dialog...
        If Me.m_ModelOwner.colPRINEZOProfiles.Count > 1 Then
            If MsgBox("All previous profiles and files of parameter tests will be deleted! Previous data must be saved manually!" & vbCr + "Do you wish to continue?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
            ClearNonDefaultProfilesAndItems(Me.m_ModelOwner.colPRINEZOProfiles)
            Me.ClearReportDGVGrid()
        End If

        Me.PrinezoTestParamsDGVEditor.GeneratePRINEZOProfiles(System.IO.Path.GetDirectoryName(Me.m_ModelOwner.m_sFileNameModel), Me.m_ModelOwner.colPRINEZOProfiles)

        'check if there are parameter tests
        If Me.m_ModelOwner.colPRINEZOProfiles.Count > 1 Then ' more than one because there is the default profile
            Me.ModelOwner.m_bDoAbortOperation = False
            Me.ModelOwner.m_bUseDeafultProfileOnly = False
            Me.ModelOwner.ExecOperation(CurrentOp.OpOptimize)
        End If
        Me.ModelOwner.ModelForm.ViewParamReportTab = False
    End Sub

    Private Sub TextBoxXMXMIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxXMXMIN.Leave
        Try
            Helper.axPRINEZO.set_Parameter("xmxmin", Me.TextBoxXMXMIN.Text)
        Catch ex As System.Exception
            MsgBox("Invalid value passed for XMXMIN to PRINEZO! Message:" & ex.Message, MsgBoxStyle.Exclamation)
            Me.TextBoxXMXMIN.Text = "120"
        End Try
    End Sub
    Private Sub TextBoxXMXTLP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxXMXTLP.Leave
        Try
            Helper.axPRINEZO.set_Parameter("xmxtlp", Me.TextBoxXMXTLP.Text)
        Catch ex As System.Exception
            MsgBox("Invalid value passed for XMXTLP to PRINEZO! Message:" & ex.Message, MsgBoxStyle.Exclamation)
            Me.TextBoxXMXTLP.Text = "120"
        End Try
    End Sub
End Class
