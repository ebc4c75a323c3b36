' Plain data holders for shell areas and their section properties, filled by constructors and read
' through public fields. cSapArea keeps an area's name, points and shell settings, and
' cSAPAreaProp describes a named pairing of thickness and material.
Imports ZENLELIX.NAUtil.Gr3D

Public Class cSapArea
    Public Name As String
    Public Points() As ZENLELIX.NAUtil.Gr3D.sPoint3D
    Public ShellType As eShellTypes
    Public MatProp As String
    Public MatAng As Double
    Public Thickness As Double
    Public Bending As Double
    Public AreaProp As cSAPAreaProp


    Sub New()

    End Sub

    ''' <summary>
    ''' Points keeps a reference to the caller's array, so later changes to that array show up in
    ''' this area. AreaProp is not set by this constructor.
    ''' </summary>
    Sub New(ByVal inName As String, ByVal inPoints() As sPoint3D, ByVal inThickness As Double, ByVal inBending As Double, Optional ByVal inMatProp As String = "4000Psi", Optional ByVal inMatAngle As Double = 0.0, Optional ByVal inShellType As eShellTypes = eShellTypes.ShellThin)
        Me.Name = inName
        Me.Points = inPoints
        Me.Thickness = inThickness
        Me.Bending = inBending
        Me.MatProp = inMatProp
        Me.MatAng = inMatAngle
        Me.ShellType = inShellType
    End Sub
End Class

Public Class cSAPAreaProp
    Public Name As String
    Public ShellType As Integer
    Public MatProp As String
    Public MatAng As Double
    Public Thickness As Double
    Public Bending As Double

    Sub New(ByVal inThickness As Double, ByVal inMatProp As String)
        ' The name is "T" plus the thickness rounded to three decimals, so 0.12345 gives "T0.123".
        ' ToString uses the current culture's decimal separator.
        Me.Name = "T" & Math.Round(inThickness, 3).ToString
        Me.Thickness = inThickness
        ' Both constructors set Bending equal to the thickness.
        Me.Bending = inThickness
        Me.ShellType = 1 ' Shell thick
        Me.MatProp = inMatProp
        Me.MatAng = 0
    End Sub

    Sub New(ByVal inName As String, ByVal inThickness As Double, ByVal inMatProp As String)
        Me.Name = inName
        Me.Thickness = inThickness
        Me.Bending = inThickness
        Me.ShellType = 1 ' Shell thick
        Me.MatProp = inMatProp
        Me.MatAng = 0
    End Sub

End Class
