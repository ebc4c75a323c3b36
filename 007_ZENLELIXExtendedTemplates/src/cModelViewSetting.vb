' Holds the camera state for the model view: projection, view kind, eye and focus points,
' aperture, clipping planes and the model bounds they come from. SetView stores the bounds and
' then sets up a 3D view. The projection methods choose an aperture and recompute the eye and
' focus from ModelBounds, so the bounds must be assigned before any of them run. The eye sits in a
' fixed direction from the centre of the bounds, at a distance chosen so that the enlarged
' diagonal fits the aperture, and the focus is always that centre.
Option Strict On
Option Explicit On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.GMWrapperWrapper
Imports ZENLELIX.NAUtil.Gr3D


Public Class cModelViewSetting

    ' Default main view type

    Enum eMainViewTypes
        <System.ComponentModel.Description("Perspective 3D")>
        View3D
        <System.ComponentModel.Description("Plane 2D")>
        View2D
    End Enum

    Enum eView2DTypes
        <System.ComponentModel.Description("Positive Z")>
        ZPlus
        <System.ComponentModel.Description("Positive Y")>
        YPlus
        <System.ComponentModel.Description("Positive X")>
        XPlus
        <System.ComponentModel.Description("Negative Z")>
        ZNeg
        <System.ComponentModel.Description("Negative Y")>
        YNeg
        <System.ComponentModel.Description("Negative X")>
        XNeg
        <System.ComponentModel.Description("Grid Plane XY")>
        GridXY
        <System.ComponentModel.Description("Grid Plane YZ")>
        GridYZ
        <System.ComponentModel.Description("Grid Plane ZX")>
        GridZX
        <System.ComponentModel.Description("Grid Plane")>
        GridGeneral
        <System.ComponentModel.Description("User Defined")>
        User
    End Enum

    Enum eView3DTypes
        <System.ComponentModel.Description("Negative XYZ")>
        ZNeg
        <System.ComponentModel.Description("Positive XYZ")>
        ZPlus
        <System.ComponentModel.Description("User Defined")>
        User
    End Enum

    Enum eViewProjectionTypes
        <System.ComponentModel.Description("Perspective")>
        Perspective
        <System.ComponentModel.Description("Orthographic")>
        Orthographic
    End Enum

    Public ViewProjection As eViewProjectionTypes
    Public ViewType As eMainViewTypes
    Public View3DType As eView3DTypes
    Public View2DType As eView2DTypes

    Public OrthoCode As Integer


    '1) note that the camera always looks at the center of screen
    '   wher the eye is projected and 
    '2) opposite to what most Windows APIs provide, '+y' is coming
    '   from the top, instead of '-y'.
    '!The 'screen' and 'focus' are planes both normal to eye-focus
    '3) the term 'focus' is the center of 'screen'

    Public Eye As sPoint3D
    Public Focus As sPoint3D
    Public Apperture As Double
    Public NearPlane As Double
    Public FarPlane As Double
    Public ModelBounds As sBounds3D
    Public DistanceFromPlane As Double
    Public ToleranceFromPlane As Double = 100

    Public AddAutoPipieGrids As Boolean = True

    Public Sub New()
        ViewProjection = eViewProjectionTypes.Perspective
        ViewType = eMainViewTypes.View3D
        View3DType = eView3DTypes.User
        View2DType = eView2DTypes.GridXY
        OrthoCode = 0
        Apperture = 0.0#
        NearPlane = 1.0#
        FarPlane = 100000.0#
    End Sub


    Public Sub SetView(ByVal inB As sBounds3D)
        ModelBounds = inB
        SetView3D()
    End Sub

    Public Sub SetView3D(ByVal inProjection As eViewProjectionTypes)
        ViewProjection = inProjection
        SetView3D()
    End Sub
    ''' <summary>
    ''' Both projections use a 60 degree aperture and recompute the eye and focus. Only the
    ''' perspective branch resets the clipping planes, to 1 and to ten times the diagonal (a
    ''' diagonal of 50 gives a far plane of 500); the orthographic branch keeps the previous planes.
    ''' </summary>
    Public Sub SetView3D()
        ViewType = eMainViewTypes.View3D
        Select Case ViewProjection
            Case eViewProjectionTypes.Perspective
                FarPlane = ModelBounds.DiagonalLength * 10.0#
                NearPlane = 1.0#

                OrthoCode = 0
                Apperture = 60.0#
                '(2) set eye locaiton
                SetEyeLocation3D()
                SetFocusLocation3D()

            Case eViewProjectionTypes.Orthographic

                OrthoCode = 0
                Apperture = 60.0#
                '(2) set eye locaiton
                SetEyeLocation3D()
                SetFocusLocation3D()

        End Select
    End Sub
    ''' <summary>
    ''' Matches the perspective branch of SetView3D except for a narrower 40 degree aperture, which
    ''' moves the eye further out. ViewType is left unchanged here.
    ''' </summary>
    Public Sub SetPerspectiveProjection()
        ViewProjection = eViewProjectionTypes.Perspective
        OrthoCode = 0
        FarPlane = ModelBounds.DiagonalLength * 10.0#
        NearPlane = 1.0#
        Apperture = 40.0#
        SetEyeLocation3D()
        SetFocusLocation3D()

    End Sub
    ''' <summary>
    ''' Goes through SetView3D, so ViewType also switches to View3D.
    ''' </summary>
    Public Sub SetOrthoProjection()
        ViewProjection = eViewProjectionTypes.Orthographic
        SetView3D()
    End Sub

    ' Calculate and set the location of the eye
    Private Sub SetEyeLocation3D()
        Dim halfD As Double
        Dim halfAppertureRad As Double
        Dim camToModelCenterDist As Double
        Dim cX As Double
        Dim cY As Double
        Dim cZ As Double
        Dim camCenterPhaiRad As Double
        Dim camCenterThetaRad As Double

        With ModelBounds
            halfD = CSng(.DiagonalLength / 2.0# * 1.2) ' multiply a factor of 1.2 to make sure entire model fits the screen
            halfAppertureRad = Apperture * Math.PI / 180.0# / 2.0#
            ' Half of the enlarged diagonal is placed at the edge of half the aperture. A diagonal
            ' of 100 at 60 degrees gives a halfD of 60, a half angle of 30 degrees and a distance
            ' of about 103.9.
            camToModelCenterDist = halfD / Math.Tan(halfAppertureRad)

            cX = (.MaxX + .MinX) / 2.0#
            cY = (.MaxY + .MinY) / 2.0#
            cZ = (.MaxZ + .MinZ) / 2.0#

            ' The viewing direction is fixed at 35 degrees of elevation and 225 degrees of
            ' azimuth. Since cos 225 and sin 225 are both about −0.707, the eye lies above the
            ' centre on the negative x and negative y side.
            camCenterPhaiRad = Math.PI * 35.0# / 180.0#
            camCenterThetaRad = Math.PI * 225.0# / 180.0#

            Eye = New sPoint3D(cX + camToModelCenterDist * Math.Cos(camCenterPhaiRad) * Math.Cos(camCenterThetaRad),
                               cY + camToModelCenterDist * Math.Cos(camCenterPhaiRad) * Math.Sin(camCenterThetaRad),
                               cZ + camToModelCenterDist * Math.Sin(camCenterPhaiRad)) ' z value
        End With
    End Sub
    Private Sub SetFocusLocation3D()
        Dim cX As Double
        Dim cY As Double
        Dim cZ As Double

        With ModelBounds
            cX = (.MaxX + .MinX) / 2.0#
            cY = (.MaxY + .MinY) / 2.0#
            cZ = (.MaxZ + .MinZ) / 2.0#
            Focus = New sPoint3D(cX, cY, cZ)
        End With
    End Sub

    ''' <summary>
    ''' Recomputes both points from the current ModelBounds and Apperture. With the constructor's
    ''' aperture of 0, the tangent is 0 and the eye distance becomes infinite, so a SetView method
    ''' has to run first.
    ''' </summary>
    Public Sub UpdateEyeandFocusLocation()

        Me.SetEyeLocation3D()
        Me.SetFocusLocation3D()

    End Sub

End Class
