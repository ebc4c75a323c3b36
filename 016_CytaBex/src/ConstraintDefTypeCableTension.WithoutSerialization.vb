' Reduces the axial force in a named cable to a single number for a constraint. CheckValidity
' confirms that the name exists among the model's cable objects. RetrieveConstraintValue reads
' frame-force results under that name, keeps only P, and picks one row according to the inherited
' Location. Name and Location must be set first, and results must be available, or retrieval
' throws.
Option Strict On

Imports SAP2000v20

Namespace CytaBex
<System.Serializable, _
System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ConstraintDefTypeCableTension
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property Type() As String
        Get
            Return "Cable Tension"
        End Get
    End Property

    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim guid As String = Nothing
        ' Only the return code matters: zero means the cable exists, and the GUID read back is
        ' discarded.
        If (plugin.sapModel.CableObj.GetGUID(Me.Name, guid) <> 0) Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double
        Dim numberResults As Integer
        Dim obj() As String = Nothing
        Dim objSta() As Double = Nothing
        Dim elm() As String = Nothing
        Dim elmSta() As Double = Nothing
        Dim loadCase() As String = Nothing
        Dim stepType() As String = Nothing
        Dim stepNum() As Double = Nothing
        Dim P() As Double = Nothing
        Dim V2() As Double = Nothing
        Dim V3() As Double = Nothing
        Dim T() As Double = Nothing
        Dim M2() As Double = Nothing
        Dim M3() As Double = Nothing
        ' ObjectElm gathers results for the object called Name. The outputs are parallel arrays
        ' with one entry per result row, and any nonzero code becomes an exception.
        If (plugin.sapModel.Results.FrameForce(Me.Name, _
                                               eItemTypeElm.ObjectElm, _
                                               numberResults, _
                                               obj, _
                                               objSta, _
                                               elm, _
                                               elmSta, _
                                               loadCase, _
                                               stepType, _
                                               stepNum, _
                                               P, _
                                               V2, _
                                               V3, _
                                               T, _
                                               M2, _
                                               M3) <> 0) Then

            Throw New Exception("Unable to retrieve cable force constraint values.")
        End If

        ' Tension is taken as P; the shear and moment arrays are filled only because the call
        ' demands them.
        Dim v() As Double = P

        Dim first As Boolean = True
        Dim stepNumber As Integer
        Dim pos As Integer = -1 'Must initialize to negative value for to row labeled as "max" or "min" if none is found that matches the user defined location
        Dim tempfl As Nullable(Of Double) = Nothing
        For r As Integer = 0 To stepNum.Length - 1
            ' first is never cleared, so every row passes and only Location decides which row is
            ' kept.
            If (first Or stepNum(r) = stepNumber) Then
                Select Case Me.Location
                    Case "EndI"
                        pos = r
                        Exit For

                    Case "EndJ"
                        ' EndJ overwrites pos on each row and so ends on the last one, while EndI
                        ' above keeps row 0.
                        pos = r

                    Case "Max"
                        ' Only strictly larger values replace the running maximum, so ties keep
                        ' the earlier row. For P = {3, -5, 7}, rows 0 and then 2 win, and 7 is
                        ' returned.
                        If (tempfl.HasValue = False OrElse v(r) > tempfl.Value) Then
                            tempfl = v(r)
                            pos = r
                        End If

                    Case "Min"
                        If (tempfl.HasValue = False OrElse v(r) < tempfl.Value) Then
                            tempfl = v(r)
                            pos = r
                        End If

                End Select
            End If
        Next
        ' pos is still -1 when there are no rows or Location is unknown, and that case ends in
        ' this exception.
        If pos >= 0 Then
            Return v(pos)
        Else
            Throw New Exception("Unable to extract cable force constraint values.")
        End If

    End Function

End Class
End Namespace
