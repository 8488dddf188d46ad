Namespace CustomDataTypes
    ''' <summary>
    ''' One engine parameter: its description as GetParameterInfo gives it, and the value a profile
    ''' sets for it.
    ''' </summary>
    Public Class PrinezoParameter
        Public ParamID As Integer
        Public ParamType As Integer
        Public ParamName As String = ""
        Public ParamMinVal As Object
        Public ParamMaxVal As Object
        Public ParamDefaultVal As Object
        Public ParamCurrVal As Object
        Public ParamStrLen As Integer
        Public ParamNumOfOpt As Integer
        Public ParamDescr As String = ""
        Public ParamCat As Integer
        Public ParamCtrl As Integer
        Public ParamValue As String = ""
        Public ParamShowInDescriptions As Boolean
        ''' <summary>The engine that describes the parameter; it lists a combo box's options.</summary>
        Friend ParamReader As LanroVio.PRINEZOModel

        Public Sub New(ByVal Reader As LanroVio.PRINEZOModel)
            ParamReader = Reader
        End Sub

        Public Sub New(ByVal sName As String, ByVal sValue As String, ByVal bShowInDescriptions As Boolean)
            ParamName = sName
            ParamValue = sValue
            ParamShowInDescriptions = bShowInDescriptions
        End Sub
    End Class

    ''' <summary>
    ''' The parameters a profile sets, in the order they were added (0-based), keyed by name.
    ''' </summary>
    Public Class PrinezoParameterCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, PrinezoParameter)

        Protected Overrides Function GetKeyForItem(ByVal item As PrinezoParameter) As String
            Return item.ParamName
        End Function

        ''' <summary>Adds a parameter, or replaces the one of the same name.</summary>
        Public Sub AddCustomParam(ByVal sName As String, ByVal sValue As String, ByVal bShowInDescriptions As Boolean)
            If Contains(sName) Then Remove(sName)
            Add(New PrinezoParameter(sName, sValue, bShowInDescriptions))
        End Sub

        ''' <summary>"name = value" of every parameter shown in descriptions.</summary>
        Public Function AllParamsValsToString() As String
            Dim sRes As String = ""
            For Each p As PrinezoParameter In Me
                If p.ParamShowInDescriptions Then sRes &= "  " & p.ParamName & " = " & p.ParamValue
            Next
            Return sRes.Trim
        End Function
    End Class
End Namespace
