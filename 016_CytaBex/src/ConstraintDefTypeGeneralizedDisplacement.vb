' Reads the value of a named generalized displacement for a constraint. CheckValidity asks the
' model for the definition's type only to test that the name exists. RetrieveConstraintValue
' fetches generalized-displacement results and returns the first row recorded under that name.
Option Strict On

Imports SAP2000v20

Namespace CytaBex
<System.Serializable, _
System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ConstraintDefTypeGeneralizedDisplacement
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property Type() As String
        Get
            Return "Generalized Displacement"
        End Get
    End Property

    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim gdType As Integer = Nothing
        ' A nonzero return code marks the name as unknown; the type read into gdType is not used.
        If (plugin.sapModel.GDispl.GetTypeOAPI(Me.Name, gdType) <> 0) Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double

        Dim gdName As String = Me.Name
        Dim numberResults As Integer
        Dim obj() As String = Nothing
        Dim loadCase() As String = Nothing
        Dim stepType() As String = Nothing
        Dim stepNum() As Double = Nothing
        Dim dType() As String = Nothing
        Dim U() As Double = Nothing
        If (plugin.sapModel.Results.GeneralizedDispl(gdName, _
                                                     numberResults, _
                                                     obj, _
                                                     loadCase, _
                                                     stepType, _
                                                     stepNum, _
                                                     dType, _
                                                     U) <> 0) Then
            Throw New Exception("Unable to retrieve generalized displacement constraint values.")
        End If

        ' IndexOf gives the first matching row, so with several load cases or steps only the
        ' earliest is returned. If no row matches, pos is -1 and U(pos) throws.
        Dim pos As Integer = Array.IndexOf(obj, gdName)
        Return U(pos)

    End Function

End Class
End Namespace
