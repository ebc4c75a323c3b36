' Models shell areas as point arrays with thickness, material reference, shell type, optional
' spring and group names, plus a list type that applies the same move or matrix transform to every
' area. cSAPAreaProp builds a thickness-named section record whose bending thickness equals its
' membrane thickness, and cSAPAreaSpring stores six stiffness values. Geometry edits go through
' Move and Transform on the point array, and groups are created lazily on first AddGroup.
Option Explicit On

Imports ZENLELIX.NAUtil.Gr3D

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

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Points is stored 1-based: for 4 input points the array gets 5 slots, inputs land in slots 1 to
  ''' 4, and slot 0 keeps its default value. A new empty spring is attached and the shell type is
  ''' fixed to thin shell.
  ''' </summary>
  Public Sub New(inPoints As List(Of sPoint3D), inThickness() As Double, inMatGUID As String, inMatUsage As eStandardMatUsage, inXSName As String)
    Dim n As Integer = inPoints.Count
    ReDim Points(n)
    For i = 0 To n - 1
      Points(i + 1) = inPoints(i)
    Next
    ' The thickness array is also read 1-based, so only element 1 is used, and with no array
    ' Thickness stays 0.
    If inThickness IsNot Nothing Then Thickness = inThickness(1)
    Spring = New cSAPAreaSpring
    ShellType = eShellTypes.ShellThin
    MatUsage = inMatUsage
    MatGUID = inMatGUID
  End Sub

  ''' <summary>
  ''' Walks every array slot, including slot 0, and moves each point in place through the array
  ''' element.
  ''' </summary>
  Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
    For i = 0 To Points.Count - 1
      Points(i).Move(inDx, inDy, inDz)
    Next
  End Sub

  Public Sub Transform(inMat As sMatrix)
    For i = 0 To Points.Count - 1
      Points(i).Transform(inMat)
    Next
  End Sub

  ''' <summary>
  ''' The group list is created only on the first call, and duplicate names are not filtered, so
  ''' Groups stays Nothing until a group is added.
  ''' </summary>
  Public Sub AddGroup(inName As String)
    If Groups Is Nothing Then Groups = New List(Of String)
    Groups.Add(inName)
  End Sub

End Class

Public Class cSapAreas
  Inherits List(Of cSapArea)

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Delegates to each area in list order, and that area transforms its own point array.
  ''' </summary>
  Public Sub Transform(inMat As sMatrix)
    For i = 0 To Count - 1
      Me.Item(i).Transform(inMat)
    Next
  End Sub

  Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
    For i = 0 To Count - 1
      Me.Item(i).Move(inDx, inDy, inDz)
    Next
  End Sub

End Class

Public Class cSAPAreaProp
  Public Name As String
  Public ShellType As Integer 'eShell
  Public MatProp As cSAPMaterial
  Public MatAng As Double
  Public Thickness As Double
  Public Bending As Double
  ''' <summary>
  ''' The name is "T" plus the thickness rounded to three decimals, so 0.12345 gives "T0.123".
  ''' Bending thickness starts equal to the given thickness, and the material is left unset.
  ''' </summary>
  Public Sub New(inThickness As Double)
    Name = "T" & Math.Round(inThickness, 3).ToString
    Thickness = inThickness
    Bending = inThickness
    ShellType = 1
    MatAng = 0.0
  End Sub
End Class

Public Class cSAPAreaProps
  Inherits List(Of cSAPAreaProp)
  Public Sub New()
    MyBase.New()
  End Sub
End Class

''' <summary>
''' Six stiffness values kept in private fields behind plain get/set properties; all start at 0
''' until set.
''' </summary>
Public Class cSAPAreaSpring
  Private mKF1 As Double
  Private mKF2 As Double
  Private mKF3 As Double
  Private mKF4 As Double
  Private mKBot As Double
  Private mKTop As Double

  Public Sub New()
  End Sub

  Public Property KF1() As Double
    Get
      KF1 = mKF1
    End Get
    Set(value As Double)
      mKF1 = value
    End Set
  End Property

  Public Property KF2() As Double
    Get
      KF2 = mKF2
    End Get
    Set(value As Double)
      mKF2 = value
    End Set
  End Property

  Public Property KF3() As Double
    Get
      KF3 = mKF3
    End Get
    Set(value As Double)
      mKF3 = value
    End Set
  End Property

  Public Property KF4() As Double
    Get
      KF4 = mKF4
    End Get
    Set(value As Double)
      mKF4 = value
    End Set
  End Property

  Public Property KBot() As Double
    Get
      KBot = mKBot
    End Get
    Set(value As Double)
      mKBot = value
    End Set
  End Property

  Public Property KTop() As Double
    Get
      KTop = mKTop
    End Get
    Set(value As Double)
      mKTop = value
    End Set
  End Property

End Class
