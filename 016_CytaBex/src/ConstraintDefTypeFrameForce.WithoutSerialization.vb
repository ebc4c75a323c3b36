' Reduces one force component of a named frame to a single number for a constraint. CheckValidity
' checks the name against the model's frame objects. RetrieveConstraintValue fetches frame-force
' results for that frame, picks the array named by Component, then scans the rows and keeps one
' chosen by Location. Name, Component and Location come from the base class and must be set before
' retrieval.
Option Strict On

Imports SAP2000v20

Namespace CytaBex
<System.Serializable, _
System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ConstraintDefTypeFrameForce
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property Type() As String
        Get
            Return "Frame Force"
        End Get
    End Property

    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim guid As String = Nothing
        ' A zero return code means the frame exists; the GUID itself is not used.
        If (plugin.sapModel.FrameObj.GetGUID(Me.Name, guid) <> 0) Then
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
        ' Results come back as parallel arrays with one entry per result row, and a nonzero code
        ' aborts with an exception.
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

            Throw New Exception("Unable to retrieve frame force constraint values.")
        End If

        Dim v() As Double = Nothing
        ' Component must be one of these six labels; otherwise v stays Nothing and the first read
        ' of v fails.
        Select Case Me.Component
            Case "P"
                v = P
            Case "V2"
                v = V2
            Case "V3"
                v = V3
            Case "T"
                v = T
            Case "M2"
                v = M2
            Case "M3"
                v = M3
        End Select

        Dim first As Boolean = True
        Dim stepNumber As Integer
        Dim pos As Integer = -1 'Must initialize to negative value for to row labeled as "max" or "min" if none is found that matches the user defined location
        Dim tempfl As Nullable(Of Double) = Nothing
        For r As Integer = 0 To stepNum.Length - 1
            ' Since first is never cleared, this test passes for every row, which leaves the
            ' choice to Location alone.
            If (first Or stepNum(r) = stepNumber) Then
                Select Case Me.Location
                    Case "EndI"
                        ' EndI stops at row 0, while EndJ below keeps overwriting pos and finishes
                        ' on the last row.
                        pos = r
                        Exit For

                    Case "EndJ"
                        pos = r

                    Case "Max"
                        If (tempfl.HasValue = False OrElse v(r) > tempfl.Value) Then
                            tempfl = v(r)
                            pos = r
                        End If

                    ' Running minimum with a strict comparison, so equal values keep the earlier
                    ' row. For V2 = {4, -2, -6}, rows 0, 1 and 2 win in turn and -6 is returned.
                    Case "Min"
                        If (tempfl.HasValue = False OrElse v(r) < tempfl.Value) Then
                            tempfl = v(r)
                            pos = r
                        End If

                End Select
            End If
        Next
        ' No rows, or a Location other than the four handled, leave pos at -1 and end here.
        If pos >= 0 Then
            Return v(pos)
        Else
            Throw New Exception("Unable to extract frame force constraint values.")
        End If

    End Function

End Class
End Namespace
