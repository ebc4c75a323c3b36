Public Class cSAPCableProps
    Inherits List(Of cSAPCableProp)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Add cable property. If the property of the given diameter and material type exists, function returns existing object.
    ''' If a new property is created, it is added to the collection.
    ''' </summary>
    ''' <param name="inName"></param>
    ''' <param name="inMatType"></param>
    ''' <param name="inDia"></param>
    ''' <returns></returns>
    Public Overloads Function Add(ByVal inName As String, ByVal inMatType As eStandardMatUsage, ByVal inDia As Double) As cSAPCableProp

        If inName = "" Then inName = "Cable1"

        Dim n1 As String = inName
        Dim isFound As Boolean = False
        Dim p1 As cSAPCableProp = Nothing

        For Each p2 As cSAPCableProp In Me
            If p2.Name = n1 Then
                isFound = True
                p1 = p2
                Exit For
            End If
        Next

        If Not isFound Then
            p1 = New cSAPCableProp

            p1.MatUsage = inMatType
            p1.T3 = inDia
            p1.Name = inName
            MyBase.Add(p1)

        End If
        Return p1

    End Function

End Class
