' Reads one displacement or rotation component of a named joint for a constraint. CheckValidity
' tests that the name is a point object. RetrieveConstraintValue fetches joint-displacement
' results, locates the first row for that joint, and returns the component named by the inherited
' Component. Location plays no part here.
Option Strict On

Imports SAP2000v20

Namespace CytaBex
<System.Serializable, _
System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ConstraintDefTypeJointDisplacement
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property Type() As String
        Get
            Return "Joint Displacement"
        End Get
    End Property

    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim guid As String = Nothing
        ' Zero means the point exists; only the return code is used.
        If (plugin.sapModel.PointObj.GetGUID(Me.Name, guid) <> 0) Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double
        Dim numberResults As Integer
        Dim obj() As String = Nothing
        Dim elm() As String = Nothing
        Dim loadCase() As String = Nothing
        Dim stepType() As String = Nothing
        Dim stepNum() As Double = Nothing
        Dim U1() As Double = Nothing
        Dim U2() As Double = Nothing
        Dim U3() As Double = Nothing
        Dim R1() As Double = Nothing
        Dim R2() As Double = Nothing
        Dim R3() As Double = Nothing
        ' ObjectElm collects results for the joint called Name into parallel arrays, and a failed
        ' call surfaces as an exception.
        If (plugin.sapModel.Results.JointDispl(Me.Name, _
                                               eItemTypeElm.ObjectElm, _
                                               numberResults, _
                                               obj, _
                                               elm, _
                                               loadCase, _
                                               stepType, _
                                               stepNum, _
                                               U1, _
                                               U2, _
                                               U3, _
                                               R1, _
                                               R2, _
                                               R3) <> 0) Then

            Throw New Exception("Unable to retrieve displacement constraint values.")
        End If

        ' IndexOf finds the first row whose object is this joint, so only the earliest load case
        ' or step counts. A missing name yields -1, which makes v(pos) throw.
        Dim pos As Integer = Array.IndexOf(obj, Me.Name)
        Dim v() As Double = Nothing
        ' An unrecognised Component leaves v as Nothing, so the return line fails.
        Select Case Component
            Case "U1"
                v = U1
            Case "U2"
                v = U2
            Case "U3"
                v = U3
            Case "R1"
                v = R1
            Case "R2"
                v = R2
            Case "R3"
                v = R3
        End Select
        Return v(pos)
    End Function

End Class
End Namespace
