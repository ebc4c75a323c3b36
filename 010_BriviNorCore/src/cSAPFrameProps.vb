''' <summary>
''' List of cSAPFrameProp whose Add first looks the name up and turns an empty name into "XS1". A
''' new property, built from inXS1's shape and total width and depth, is added only when no item has
''' that name; an existing item is kept unchanged even if its material or section differ. The name
''' is returned in both cases.
''' </summary>
Public Class cSAPFrameProps
    Inherits List(Of cSAPFrameProp)

    Public Sub New()

    End Sub

    Public Overloads Function Add(ByVal inName As String, ByVal inMatType As eStandardMatUsage, ByVal inXS1 As cFrameSection, ByVal inXS2 As cFrameSection) As String

        If inName = "" Then inName = "XS1"

        Dim n1 As String = inName
        Dim isFound As Boolean = False

        For Each p1 As cSAPFrameProp In Me
            If p1.Name = n1 Then
                isFound = True
                Exit For
            End If
        Next

        If Not isFound Then
            Dim p2 As New cSAPFrameProp

            p2.MatUsage = inMatType
            p2.SectionType = inXS1.Shape
            p2.T2 = inXS1.TotalB
            p2.T3 = inXS1.TotalD
            p2.Name = inName
            MyBase.Add(p2)
        End If

        Return n1


    End Function

End Class
