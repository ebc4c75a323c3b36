' Reads one reaction component at a named joint for a constraint. CheckValidity checks that the
' name is a point object. RetrieveConstraintValue fetches joint-reaction results, takes the first
' row belonging to that joint, and returns the force or moment chosen by Component; Location is
' ignored.
Option Strict On

Imports SAP2000v20

Namespace CytaBex
<System.Serializable, _
System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ConstraintDefTypeJointReaction
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property Type() As String
        Get
            Return "Joint Reaction"
        End Get
    End Property

    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim guid As String = Nothing
        ' The GUID is thrown away, and a zero return code alone marks the joint as valid.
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
        Dim F1() As Double = Nothing
        Dim F2() As Double = Nothing
        Dim F3() As Double = Nothing
        Dim M1() As Double = Nothing
        Dim M2() As Double = Nothing
        Dim M3() As Double = Nothing
        ' Reactions come back as parallel arrays with one entry per result row, and any nonzero
        ' code becomes an exception.
        If (plugin.sapModel.Results.JointReact(Me.Name, _
                                               eItemTypeElm.ObjectElm, _
                                               numberResults, _
                                               obj, _
                                               elm, _
                                               loadCase, _
                                               stepType, _
                                               stepNum, _
                                               F1, _
                                               F2, _
                                               F3, _
                                               M1, _
                                               M2, _
                                               M3) <> 0) Then
            Throw New Exception("Unable to retrieve reaction constraint values.")
        End If

        ' Only the first matching row is used, so with two load cases in the results the second is
        ' never read. If the joint has no row, pos is -1 and indexing throws.
        Dim pos As Integer = Array.IndexOf(obj, Me.Name)
        Dim v() As Double = Nothing
        ' Component must be F1 to F3 or M1 to M3; any other label leaves v as Nothing.
        Select Case Me.Component
            Case "F1"
                v = F1
            Case "F2"
                v = F2
            Case "F3"
                v = F3
            Case "M1"
                v = M1
            Case "M2"
                v = M2
            Case "M3"
                v = M3
        End Select
        Return v(pos)

    End Function

End Class
End Namespace
