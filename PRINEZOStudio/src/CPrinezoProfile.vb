''' <summary>
''' One engine profile of a model: the default profile (the model's own .pro) or a test profile
''' "Profile_N" of the parameter test, with the result files that belong to it.
''' </summary>
Public Class CPrinezoProfile
    Private m_sPath As String
    Private m_sName As String
    Private m_bIsDefault As Boolean
    Private m_iIdx As Integer
    Private m_colCustomParameters As New CustomDataTypes.PrinezoParameterCollection
    Public IsIPModel As Boolean = False
    Public HadBeenOptimizedWithMe As Boolean = False

    Public Sub New(ByVal sPath As String, ByVal sName As String, ByVal bIsDefault As Boolean, ByVal iIdx As Integer)
        m_sPath = sPath
        m_sName = sName
        m_bIsDefault = bIsDefault
        m_iIdx = iIdx
    End Sub

    ''' <summary>A test profile: never the default one.</summary>
    Public Sub New(ByVal sPath As String, ByVal sName As String, ByVal iIdx As Integer)
        Me.New(sPath, sName, False, iIdx)
    End Sub

    Public ReadOnly Property IsDefaultProfile() As Boolean
        Get
            Return m_bIsDefault
        End Get
    End Property

    Public ReadOnly Property NameOfProfile() As String
        Get
            Return m_sName
        End Get
    End Property

    Public ReadOnly Property ProfileIdxInCol() As Integer
        Get
            Return m_iIdx
        End Get
    End Property

    Public ReadOnly Property CustomParameters() As CustomDataTypes.PrinezoParameterCollection
        Get
            Return m_colCustomParameters
        End Get
    End Property

    Public ReadOnly Property PROFileName() As String
        Get
            Return ProfileFile(".pro")
        End Get
    End Property

    Public ReadOnly Property LPSFileName() As String
        Get
            Return ProfileFile(".lps")
        End Get
    End Property

    Public ReadOnly Property IPSFileName() As String
        Get
            Return ProfileFile(".ips")
        End Get
    End Property

    Public ReadOnly Property STAFileName() As String
        Get
            Return ProfileFile(".sta")
        End Get
    End Property

    Public ReadOnly Property MSSFileName() As String
        Get
            Return ProfileFile(".mss")
        End Get
    End Property

    ''' <summary>The profile's file with this extension: path\name.ext.</summary>
    Private Function ProfileFile(ByVal sExt As String) As String
        Return m_sPath & "\" & m_sName & sExt
    End Function
End Class
