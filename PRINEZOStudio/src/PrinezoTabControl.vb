Option Explicit On

Imports System.ComponentModel
Imports System.Resources


Public Class PrinezoTabControl
    Inherits TabControl

#Region " Windows Form Designer Support "
    Public Class PrinezoTabPageCollection
        Inherits TabControl.TabPageCollection
        Private PrinezoTabControl As PrinezoTabControl
        Friend Sub New(ByVal Owner As PrinezoTabControl)
            MyBase.New(Owner)
            PrinezoTabControl = Owner
        End Sub
        Public Overloads Function Add(ByVal Form As Form) As TabPage
            Dim TabPage As TabPage
            TabPage = New PrinezoTabPage
            TabPage.SuspendLayout()
            PrinezoTabControl.SuspendLayout()

            TabPage.Font = PrinezoTabControl.Font
            TabPage.Top = 0
            ' The form is shown inside the page, filling it.
            Form.TopLevel = False
            Form.Dock = DockStyle.Fill
            TabPage.Controls.Add(Form)
            Form.Show()

            MyBase.Add(TabPage)
            PrinezoTabControl.ResumeLayout()
            TabPage.ResumeLayout()
            Return TabPage
        End Function
        Default Public Overloads ReadOnly Property Item(ByVal Index As Integer) As PrinezoTabPage
            Get
                Return CType(MyBase.Item(Index), PrinezoTabPage)
            End Get
        End Property
    End Class
    Private WithEvents Items As PrinezoTabPageCollection
    Friend WithEvents TabPageEmpty As PrinezoTabPage

#End Region
#Region "Declarations"
    Dim m_Owner As ModelForm
    Dim m_CStripMenu As ContextMenuStrip
#End Region

    Public ReadOnly Property PrinezoTabPages(ByVal TheTabCtrl As TabControl) As PrinezoTabPageCollection
        Get
            Return Items
        End Get
    End Property
    Public Property Owner() As ModelForm
        Get
            Return m_Owner
        End Get
        Set(ByVal Value As ModelForm)
            m_Owner = Value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        Items = New PrinezoTabPageCollection(Me)
        TabPageEmpty = New PrinezoTabPage
        Me.AllowDrop = True
        TabPageEmpty.Name = "TabPageEmpty"
        TabPageEmpty.Text = "Drag a Tab in here..."
    End Sub
    Public Sub New(ByVal Owner As ModelForm)
        Me.New()
        Me.m_Owner = Owner
    End Sub
    Public Sub SelectPrinezoTabPage(ByVal PrinezoTPage As PrinezoTabPage)
        Me.SelectedTab = PrinezoTPage
    End Sub
    Public Sub SelectPrinezoTabPageByType(ByVal TabPageType As eFileTypes)
        Dim ATab As PrinezoTabPage
        ' Every page must be a PrinezoTabPage or the loop cast throws. If several pages match, the
        ' last match ends up selected.
        For Each ATab In TabPages
            If ATab.TabPageType = TabPageType Then
                SelectPrinezoTabPage(ATab)
                ' This is an exact type test, so subclasses of CFileItem do not get focus.
                If ATab.GetType Is GetType(CFileItem) Then
                    CType(ATab, CFileItem).PrinezoSyntaxEdit.Focus()
                End If
            End If
        Next
    End Sub

    Public Sub SetTabPageOwner(ByVal AddedTabPage As PrinezoTabPage)
        AddedTabPage.Owner = Me
        AddedTabPage.Parent = Me
    End Sub
#Region "Private Methods"

    ''' <summary>
    ''' This returns the first page holding focus, or Nothing.
    ''' </summary>
    Private Function PrinezoTabHasBeenCaptured() As PrinezoTabPage
        For Each ATab As PrinezoTabPage In TabPages
            If ATab.ContainsFocus Then Return ATab
        Next
        Return Nothing
    End Function

    Private Sub PrinezoTabCtrl_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlAdded
        ' ControlAdded runs after the page is already in Controls, so a count above one means a
        ' real page has joined the placeholder. The placeholder is then dropped and the context
        ' menu saved while it was shown is restored. The new page is selected first: Mono's
        ' Remove of the selected placeholder would leave the page after it selected but not shown.
        If Me.Controls.Count > 1 And TabCtrlContainsEmptyPage(Me) IsNot Nothing Then
            ContextMenuStrip = Me.m_CStripMenu
            SelectedIndex = TabPages.Count - 1
            TabPages.Remove(TabCtrlContainsEmptyPage(Me))
        End If
        ' This assumes the new page is the last one. When the placeholder is re-added, it runs for
        ' the placeholder too.
        SetTabPageOwner(TabPages(TabPages.Count - 1))
    End Sub

    Private Sub PrinezoTabCtrl_ControlRemoved(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlRemoved
        ' Adding the placeholder raises ControlAdded with a count of one, so it stays. The menu is
        ' saved before being cleared for model types other than AMPL and MPL. Owner and its model
        ' must be set by now.
        If Me.Controls.Count = 0 And TabCtrlContainsEmptyPage(Me) Is Nothing Then
            TabPages.Add(TabPageEmpty)
            m_CStripMenu = ContextMenuStrip
            If Me.m_Owner.m_cModel.ModelType <> eModelTypes.eiAMPL And Me.m_Owner.m_cModel.ModelType <> eModelTypes.eiMPL Then ContextMenuStrip = Nothing
        End If
    End Sub
    Private Sub PrinezoTabCtrl_Invalidated(ByVal sender As Object, ByVal e As InvalidateEventArgs) Handles Me.Invalidated
        ' Mono's Remove leaves no page selected once ControlRemoved has added the placeholder; it
        ' then invalidates the control, and the placeholder is selected here so that it shows.
        ' Its Remove of a selected page that another follows selects that page without showing it,
        ' so the selected page is shown here too (Exclude from Model, Close Tab, a tab dragged out).
        If SelectedIndex = -1 And TabCount > 0 Then SelectedIndex = 0
        If SelectedTab IsNot Nothing AndAlso Not SelectedTab.Visible Then SelectedTab.Show()
    End Sub
    Public Function TabCtrlContainsEmptyPage(ByVal TabCtrl As TabControl) As PrinezoTabPage
        For Each ATab As PrinezoTabPage In TabCtrl.TabPages
            ' The comparison is always against this control's placeholder, even when another
            ' TabControl is passed.
            If ATab Is TabPageEmpty Then Return ATab
        Next
        Return Nothing
    End Function

    Public Sub PrinezoTabCtrl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        Dim APrinezoTabPage As PrinezoTabPage = GetTabPageFromMouseXY(e.X, e.Y)
        If APrinezoTabPage IsNot Nothing Then
            Me.SelectedIndex = TabPages.IndexOf(APrinezoTabPage)
            SelectTab(TabPages.IndexOf(APrinezoTabPage))
            ' Focus moves only into a CFileItem that has a file name.
            If APrinezoTabPage.GetType Is GetType(CFileItem) AndAlso CType(APrinezoTabPage, CFileItem).sFileName IsNot Nothing Then CType(APrinezoTabPage, CFileItem).PrinezoSyntaxEdit.Focus()
            APrinezoTabPage = Nothing
        End If
    End Sub

    Private Function GetTabPageFromMouseXY(ByVal PointMouseX As Integer, ByVal PointMouseY As Integer) As PrinezoTabPage
        Dim ATabPage As TabPage
        Dim TabRect As New Rectangle
        For Each ATabPage In TabPages
            TabRect = GetTabRect(TabPages.IndexOf(ATabPage))
            ' The bounds are inclusive on both sides, so a point on the edge shared by two tabs
            ' goes to the earlier tab.
            If PointMouseX >= TabRect.X And PointMouseX <= TabRect.X + TabRect.Width And PointMouseY >= TabRect.Y And PointMouseY <= TabRect.Y + TabRect.Height Then
                Return CType(ATabPage, PrinezoTabPage)
            End If
        Next
        TabRect = Nothing
        ATabPage = Nothing
        Return Nothing
    End Function
#End Region
End Class
Public Class PrinezoTabPage
    Inherits TabPage
#Region "Declarations"
    Dim m_Owner As PrinezoTabControl
    Dim m_TabPageIndex As Integer
    Dim m_TabPageType As eFileTypes
    Dim m_TabVisible As Boolean = True
    Dim m_TabPageIdentifier As String
    Dim m_Selected As Boolean = False
#End Region
#Region "Properties"
#Region "PrinezoTabPage"
    Public Property TabPageIndex() As Integer
        Get
            Return m_TabPageIndex
        End Get
        Set(ByVal Value As Integer)
            m_TabPageIndex = Value
        End Set
    End Property
    Public Property TabPageType() As eFileTypes
        Get
            Return m_TabPageType
        End Get
        Set(ByVal Value As eFileTypes)
            m_TabPageType = Value
            ' Several file types share "MOD", so the identifier does not tell types apart. A value
            ' not listed keeps the previous identifier, which is Nothing on a new page.
            Select Case Value
                Case eFileTypes.eiDat : m_TabPageIdentifier = "DAT"
                Case eFileTypes.eiAMPLMod : m_TabPageIdentifier = "MOD"
                Case eFileTypes.eiIPS : m_TabPageIdentifier = "IPS"
                Case eFileTypes.eiLindo : m_TabPageIdentifier = "MOD"
                Case eFileTypes.eiLPS : m_TabPageIdentifier = "LPS"
                Case eFileTypes.eiMPS : m_TabPageIdentifier = "MOD"
                Case eFileTypes.eiOther : m_TabPageIdentifier = "OTHER"
                Case eFileTypes.eiSTA : m_TabPageIdentifier = "STA"
                Case eFileTypes.eiTriplet : m_TabPageIdentifier = "MOD"
                Case eFileTypes.eiLog : m_TabPageIdentifier = "LOG"
                Case eFileTypes.eiMSS : m_TabPageIdentifier = "MSS"
                Case eFileTypes.eiMPL : m_TabPageIdentifier = "MOD"
            End Select
        End Set
    End Property
    Public ReadOnly Property TabPageIdentifier() As String
        Get
            Return m_TabPageIdentifier
        End Get
    End Property

#End Region

    Public Property Owner() As PrinezoTabControl
        Get
            Return m_Owner
        End Get
        Set(ByVal Value As PrinezoTabControl)
            m_Owner = Value
        End Set
    End Property
    Public Property TabVisible() As Boolean
        Get
            Return m_TabVisible
        End Get
        Set(ByVal Value As Boolean)
            SetTabVisible(Value)
        End Set
    End Property

#End Region
    Public Sub New()
        MyBase.New()
        MyBase.BackColor = Color.White
    End Sub
    Private Sub SetTabVisible(ByVal Value As Boolean)
        ' This acts only when visibility changes. Owner must be set.
        If Not m_TabVisible = Value Then
            SetTabShowing(Value)
        End If
    End Sub
    ''' <summary>
    ''' The page moves only while it is visible and still inside its owner.
    ''' </summary>
    Private Sub SetTabPageIndex(ByVal TabPageIndex As Integer)
        If TabVisible Then
            If m_Owner.Controls.Contains(Me) Then
                m_Owner.Controls.Remove(Me)
                m_Owner.TabPages.Insert(TabPageIndex, Me)
            End If
        End If
    End Sub
    Private Sub SetTabShowing(ByVal Value As Boolean)
        If Not m_TabVisible = Value Then
            If Value Then
                m_TabVisible = True
                ' A re-shown page goes to the end, not back to its old position. Adding it raises
                ' ControlAdded, which removes the placeholder.
                m_Owner.TabPages.Add(Me)
                m_Owner.SelectedTab = Me
            Else
                m_TabVisible = False
                ' Removing the last page raises ControlRemoved, which shows the placeholder. Owner
                ' is kept so the page can be shown again. Focus leaves the page first: Mono moves
                ' it out of a removed page while the selected index still counts that page.
                If ContainsFocus Then m_Owner.Focus()
                m_Owner.Controls.Remove(Me)
            End If
        End If
    End Sub
End Class
