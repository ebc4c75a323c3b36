' Represents cables as two end points with a diameter, a section record and group names, and keeps
' a list type that applies a move or matrix transform to every cable. Geometry changes are
' forwarded to the two end points, and the coordinate properties read and write those point
' objects directly. For display, a cable becomes a light blue cylinder mesh sized by its diameter,
' and its ends can widen a shared bounding box. cSAPCableProps deduplicates section records by
' name.
Option Explicit On

Imports ZENLELIX.NAUtil.Gr3D

Public Class cSAPCable
  Private mName As String
  Private mDiameter As Double
  Public CableProp As cSAPCableProp
  Public Pt1 As cSAPPoint
  Public Pt2 As cSAPPoint
  Public Groups As List(Of String)

  Public Sub New()
  End Sub

  ''' <summary>
  ''' The end points are stored as given, not copied, and the diameter goes through the Diameter
  ''' property.
  ''' </summary>
  Public Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, inDia As Double)
    Pt1 = inPt1
    Pt2 = inPt2
    Diameter = inDia
  End Sub

  Public Sub Transform(inMat As sMatrix)
    Pt1.Transform(inMat)
    Pt2.Transform(inMat)
  End Sub

  Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
    Pt1.Move(inDx, inDy, inDz)
    Pt2.Move(inDx, inDy, inDz)
  End Sub

  Public Sub AddGroup(inName As String)
    If Groups Is Nothing Then Groups = New List(Of String)
    Groups.Add(inName)
  End Sub

  ''' <summary>
  ''' Builds a cylinder of the cable's diameter between the two end points, meshes it with the
  ''' display settings' mesh preferences and colours every entity light blue.
  ''' </summary>
  Public Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities

    Dim lCyn As New sCylinder(Diameter, Pt1.ToPoint3D, Pt2.ToPoint3D)
    Dim lGM As cGMEntities = lCyn.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
    lGM.AssignColor(System.Drawing.Color.LightBlue.ToArgb)
    Return lGM

  End Function

  ''' <summary>
  ''' The bounds are passed ByRef, so each end point can widen the caller's box; calling this for
  ''' every element accumulates the model extents.
  ''' </summary>
  Public Sub UpdateBounds(ByRef inB As sBounds3D)
    Pt1.UpdateBounds(inB)
    Pt2.UpdateBounds(inB)
  End Sub

  ''' <summary>
  ''' Reads and writes the first end point's X directly, so a change shows wherever that point
  ''' object is referenced.
  ''' </summary>
  Public Property X1() As Double
    Get
      X1 = Pt1.X
    End Get
    Set(value As Double)
      Pt1.X = value
    End Set
  End Property

  Public Property Y1() As Double
    Get
      Y1 = Pt1.Y
    End Get
    Set(value As Double)
      Pt1.Y = value
    End Set
  End Property

  Public Property Z1() As Double
    Get
      Z1 = Pt1.Z
    End Get
    Set(value As Double)
      Pt1.Z = value
    End Set
  End Property

  Public Property X2() As Double
    Get
      X2 = Pt2.X
    End Get
    Set(value As Double)
      Pt2.X = value
    End Set
  End Property

  Public Property Y2() As Double
    Get
      Y2 = Pt2.Y
    End Get
    Set(value As Double)
      Pt2.Y = value
    End Set
  End Property

  Public Property Z2() As Double
    Get
      Z2 = Pt2.Z
    End Get
    Set(value As Double)
      Pt2.Z = value
    End Set
  End Property

  Public Property Name() As String
    Get
      Name = mName
    End Get
    Set(value As String)
      mName = value
    End Set
  End Property

  Public Property Diameter() As Double
    Get
      Diameter = mDiameter
    End Get
    Set(value As Double)
      mDiameter = value
    End Set
  End Property

End Class

Public Class cSAPCableProp
  Public Name As String
  Public MatProp As cSAPMaterial
  Public MatUsage As eStandardMatUsage = eStandardMatUsage.Cables
  Public T3 As Double

  Public Sub New()

  End Sub

End Class

Public Class cSAPCableProps
  Inherits List(Of cSAPCableProp)
  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' Find-or-create by name, where an empty name becomes "Cable1". If a record with that name
  ''' exists it is returned unchanged, and the given usage and diameter are ignored. For example,
  ''' Add("C", x, 0.05) followed by Add("C", y, 0.08) returns the same record, still holding 0.05.
  ''' </summary>
  Public Function Add(inName As String, inMatType As eStandardMatUsage, inDia As Double) As cSAPCableProp
    If inName = "" Then inName = "Cable1"
    Dim lTestName As String = inName
    Dim lNameExists As Boolean = False
    Dim lCP As cSAPCableProp = Nothing
    For Each lFP As cSAPCableProp In Me
      ' The first match wins, and the loop stops there.
      If lFP.Name = lTestName Then lNameExists = True : lCP = lFP : Exit For
    Next

    If lNameExists = False Then
      lCP = New cSAPCableProp
      lCP.MatUsage = inMatType
      lCP.T3 = inDia
      lCP.Name = inName
      MyBase.Add(lCP)
    End If
    Return lCP
  End Function

End Class

Public Class cSAPCables
  Inherits List(Of cSAPCable)

  Public Sub New()
    MyBase.New
  End Sub

  Public Sub UpdateCableProps(inMod As cSapModel)

  End Sub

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
