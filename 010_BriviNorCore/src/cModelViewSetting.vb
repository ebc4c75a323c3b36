' Camera and projection state for the model view. SetView stores the model's bounds, and SetView3D
' derives the far plane, aperture, eye and focus from them, so ModelBounds must be set before any
' method that reads it. The eye sits on a fixed diagonal direction from the bounds centre, at a
' distance chosen so the aperture spans most of the model's diagonal.
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
Imports System.ComponentModel

Public Class cModelViewSetting
    ''' <summary>
    ''' Aperture starts at 0 and is only raised by SetView3D or SetPerspectiveProjection; at 0,
    ''' SetEyeLocation3D divides by tan(0) and the eye distance becomes infinite.
    ''' </summary>
    Public Sub New()
        Me.ViewProjection = eViewProjectionTypes.Perspective
        Me.ViewType = eMainViewTypes.View3D
        Me.View3DType = eView3DTypes.User
        Me.View2DType = eView2DTypes.GridXY
        Me.OrthoCode = 0
        Me.Apperture = 0
        Me.NearPlane = 1
        Me.FarPlane = 100000
    End Sub

    Public ViewProjection As eViewProjectionTypes
    Public Enum eViewProjectionTypes
        <Description("Perspective")> Perspective
        <Description("Orthographic")> Orthographic
    End Enum

    Public ViewType As eMainViewTypes
    Public Enum eMainViewTypes
        <Description("Perspective 3D")> View3D
        <Description("Plane 2D")> View2D
    End Enum

    Public View3DType As eView3DTypes
    Public Enum eView3DTypes
        <Description("Negative XYZ")> ZNeg
        <Description("Positive XYZ")> ZPlus
        <Description("User Defined")> User
    End Enum

    Public View2DType As eView2DTypes

    Public Enum eView2DTypes
        <Description("Positive Z")> ZPlus
        <Description("Positive Y")> YPlus
        <Description("Positive X")> XPlus
        <Description("Negative Z")> ZNeg
        <Description("Negative Y")> YNeg
        <Description("Negative X")> XNeg
        <Description("Grid Plane XY")> GridXY
        <Description("Grid Plane YZ")> GridYZ
        <Description("Grid Plane ZX")> GridZX
        <Description("Grid Plane")> GridGeneral
        <Description("User Defined")> User
    End Enum

    Public OrthoCode As Integer

    Public Eye As sPoint3D
    Public Focus As sPoint3D
    Public Apperture As Double
    Public NearPlane As Double
    Public FarPlane As Double

    Public ModelBounds As sBounds3D

    Public DistanceFromPlane As Double
    Public ToleranceFromPlane As Double = 100
    Public AddAutoPipieGrids As Boolean = True

    Public Sub SetView(inB As sBounds3D)
        ModelBounds = inB
        SetView3D()
    End Sub

    Public Sub SetView3D(inProjection As eViewProjectionTypes)
        ViewProjection = inProjection
        SetView3D()

    End Sub

    Public Sub SetView3D()
        Me.ViewType = eMainViewTypes.View3D
        ' Perspective also resets the near and far planes to 1 and ten times the diagonal;
        ' orthographic keeps whatever planes were set before.
        Select Case Me.ViewProjection
            Case eViewProjectionTypes.Perspective
                Me.FarPlane = Me.ModelBounds.DiagonalLength * 10
                Me.NearPlane = 1

                Me.OrthoCode = 0
                Me.Apperture = 60
                Me.SetEyeLocation3D()
                Me.SetFocusLocation3D()

            Case eViewProjectionTypes.Orthographic
                Me.OrthoCode = 0
                Me.Apperture = 60
                Me.SetEyeLocation3D()
                Me.SetFocusLocation3D()
        End Select
    End Sub

    ''' <summary>
    ''' Same steps as the perspective branch of SetView3D, but with a 40 degree aperture instead of
    ''' 60, so the eye ends up farther away.
    ''' </summary>
    Public Sub SetPerspectiveProjection()
        Me.ViewProjection = eViewProjectionTypes.Perspective
        Me.OrthoCode = 0
        Me.FarPlane = Me.ModelBounds.DiagonalLength * 10
        Me.NearPlane = 1
        Me.Apperture = 40
        Me.SetEyeLocation3D()
        Me.SetFocusLocation3D()
    End Sub

    Public Sub SetOrthoProjection()
        Me.ViewProjection = eViewProjectionTypes.Orthographic
        Me.SetView3D()
    End Sub

    ''' <summary>
    ''' Eye distance is d = 0.95 * diagonal / tan(aperture / 2), placed at 35 degrees elevation and
    ''' 225 degrees azimuth from the bounds centre. With a diagonal of 100 and an aperture of 60:
    ''' amp = 95, d ≈ 164.5, and the offsets are about (-95.3, -95.3, +94.4).
    ''' </summary>
    Private Sub SetEyeLocation3D()
        With Me.ModelBounds
            ' Held as Single, so the distance carries only single precision.
            Dim amp As Single = Me.ModelBounds.DiagonalLength * 0.95

            Dim semiAngle As Double = Me.Apperture * Math.PI / 180 / 2
            Dim d As Double = amp / Math.Tan(semiAngle)

            Dim cx As Double = (.MaxX + .MinX) / 2
            Dim cy As Double = (.MaxY + .MinY) / 2
            Dim cz As Double = (.MaxZ + .MinZ) / 2


            Dim DegreeToRadian As Double = Math.PI / 180
            Dim Angle1 As Double = 35 * DegreeToRadian
            Dim Angle2 As Double = 225 * DegreeToRadian

            Dim lx As Double = cx + d * Math.Cos(Angle1) * Math.Cos(Angle2)
            Dim ly As Double = cy + d * Math.Cos(Angle1) * Math.Sin(Angle2)
            Dim lz As Double = cz + d * Math.Sin(Angle1)
            Me.Eye = New sPoint3D(lx, ly, lz)
        End With
    End Sub

    ''' <summary>
    ''' Focus is the bounds centre, the same centre the eye is offset from.
    ''' </summary>
    Private Sub SetFocusLocation3D()
        With Me.ModelBounds
            Dim cx As Double = (.MaxX + .MinX) / 2
            Dim cy As Double = (.MaxY + .MinY) / 2
            Dim cz As Double = (.MaxZ + .MinZ) / 2
            Me.Focus = New sPoint3D(cx, cy, cz)
        End With
    End Sub

    ''' <summary>
    ''' Recomputes both from the current ModelBounds and Apperture without touching the projection
    ''' or the planes.
    ''' </summary>
    Public Sub UpdateEyeandFocusLocation()
        Me.SetEyeLocation3D()
        Me.SetFocusLocation3D()
    End Sub
End Class
