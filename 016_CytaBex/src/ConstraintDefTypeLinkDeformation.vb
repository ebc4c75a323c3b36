' Reduces one deformation component of a named link to a single number for a constraint.
' CheckValidity checks the name against the model's link objects. RetrieveConstraintValue fetches
' link-deformation results, selects the array named by Component, and scans every row to keep the
' one Location asks for: first, last, largest or smallest. Name, Component and Location are
' inherited and must be set beforehand.
Option Strict On

Imports SAP2000v20

Namespace CytaBex
<System.Serializable, _
System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ConstraintDefTypeLinkDeformation
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property Type() As String
        Get
            Return "Link Deformation"
        End Get
    End Property

    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim guid As String = Nothing
        ' Only the return code is checked; zero means the link is in the model.
        If (plugin.sapModel.LinkObj.GetGUID(Me.Name, guid) <> 0) Then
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
        ' Deformations arrive as parallel arrays indexed by result row, and a nonzero code throws
        ' before any array is read.
        If (plugin.sapModel.Results.LinkDeformation(Me.Name, _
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

            Throw New Exception("Unable to retrieve link deformation constraint values.")
        End If

        Dim v() As Double = Nothing
        ' Six labels are recognised; anything else leaves v as Nothing, and the first access to v
        ' fails.
        Select Case Me.Component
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

        Dim first As Boolean = True
        Dim stepNumber As Integer
        Dim pos As Integer = -1 'Must initialize to negative value for to row labeled as "max" or "min" if none is found that matches the user defined location
        Dim tempfl As Nullable(Of Double) = Nothing
        For r As Integer = 0 To stepNum.Length - 1
            ' Because first stays True, every row is considered and stepNumber never affects the
            ' outcome.
            If (first Or stepNum(r) = stepNumber) Then
                Select Case Me.Location
                    ' EndI settles on row 0 and leaves the loop, while EndJ keeps replacing pos,
                    ' so with four rows it ends at 3.
                    Case "EndI"
                        pos = r
                        Exit For

                    Case "EndJ"
                        pos = r

                    Case "Max"
                        ' The strict comparison keeps the earliest of equal maxima. For U1 = {0.2,
                        ' 0.5, 0.1}, rows 0 and 1 win and 0.5 is returned.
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
        ' Reached with pos = -1 when there are no rows or Location is not one of the four names.
        If pos >= 0 Then
            Return v(pos)
        Else
            Throw New Exception("Unable to extract link deformation constraint values.")
        End If

    End Function

End Class
End Namespace
