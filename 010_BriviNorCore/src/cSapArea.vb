' Holds one shell area with its points, shell type, material, thickness, spring and group names;
' cSapAreas moves or transforms every area in turn. The full constructor defaults the shell to
' thin with a new spring.
#Region "Imports statments"
Imports ZENLELIX.NAUtil.Gr3D

#End Region	'Imports statments
Public Class cSapArea
	Public Name As String
	Public Points() As sPoint3D
	Public ShellType As eShellTypes
	Public MatAng As Double
	Public MatUsage As eStandardMatUsage
	Public MatGUID As String
	Public Thickness As Double
	Public Bending As Double
	Public Spring As cSAPAreaSpring
	Public AreaProp As cSAPAreaProp
	Public Groups As List(Of String)
#Region "Declarations"
#End Region	'Declarations
#Region "Functions"
#End Region	'Functions
#Region "Subs"
	Public Sub New()
	End Sub
	Public Sub New(inPoints As List(Of sPoint3D), inThickness() As Double, inMatGUID As String,
				   inMatUsage As eStandardMatUsage, inXSName As String)
		Dim xCount As Integer = inPoints.Count
		' ReDim with xCount gives xCount+1 slots; index 0 stays default and the inputs go to
		' 1..xCount, e.g. 3 points fill Points(1) to Points(3).
		ReDim Points(xCount)
		For i = 0 To xCount - 1
			Points(i + 1) = inPoints(i)
		Next
		If inThickness IsNot Nothing Then
			' Thickness also reads index 1; a Nothing array leaves it 0.
			Thickness = inThickness(1)
		End If
		Spring = New cSAPAreaSpring
		ShellType = eShellTypes.ShellThin
		MatUsage = inMatUsage
		MatGUID = inMatGUID
	End Sub
	Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
		For i = 0 To (Points.Count - 1)
			Points(i).Move(inDx, inDy, inDz)
		Next
	End Sub
	Public Sub Transform(inMat As sMatrix)
		For i = 0 To (Points.Count - 1)
			Points(i).Transform(inMat)
		Next
	End Sub
	Public Sub AddGroup(inName As String)
		' The list is created on first use; names are not checked for duplicates.
		If Groups Is Nothing Then
			Groups = New List(Of String)
		End If
		Groups.Add(inName)
	End Sub
#End Region ' Subs
#Region "Properties"
#End Region	'Properties
End Class
Public Class cSapAreas : Inherits List(Of cSapArea)
	Public Sub Transform(inMat As sMatrix)
		For i = 0 To Count - 1
			Item(i).Transform(inMat)
		Next
	End Sub
	Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
		For i = 0 To Count - 1
			Item(i).Move(inDx, inDy, inDz)
		Next
	End Sub
End Class
