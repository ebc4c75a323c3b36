''' <summary>
''' Use this class to set the area object properties for the SetOverwriteSpringProperties
''' </summary>
''' <remarks></remarks>
Public Class cSAPAreaProp
#Region "Declarations"
	Public Name As String
	Public ShellType As Integer
	Public MatProp As cSAPMaterial
	Public MatAng As Double
	Public Thickness As Double
	Public Bending As Double
#End Region ' Declarations

#Region "Subs"
	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="inThickness"></param>
	''' <remarks></remarks>
	Public Sub New(ByVal inThickness As Double)

		' Rounded to 3 decimals with current-culture formatting, e.g. 0.25 gives "T0.25".
		' Thicknesses equal after rounding share a name.
		Name = "T" & Math.Round(inThickness, 3).ToString

		Thickness = inThickness
		' Bending thickness is set equal to the membrane thickness.
		Bending = inThickness
		ShellType = eShellTypes.ShellThin
		MatAng = 0

	End Sub

#End Region ' Subs
End Class
