Imports ZENLELIX.NAUtil.Gr3D

' The members of 007's copies of the analysis-model classes (cSapArea, cSAPAreaProp, cSapModel)
' that the piping template model is written against; the classes themselves are built from 010/001.

Partial Public Class cSapArea
    ''' <summary>An area of the given corners (from index 1), thicknesses, material name, angle and shell type.</summary>
    Public Sub New(ByVal inName As String, ByVal inPoints() As sPoint3D, ByVal inThickness As Double, ByVal inBending As Double, Optional ByVal inMatProp As String = "4000Psi", Optional ByVal inMatAngle As Double = 0.0, Optional ByVal inShellType As eShellTypes = eShellTypes.ShellThin)
        Me.Name = inName
        Me.Points = inPoints
        Me.Thickness = inThickness
        Me.Bending = inBending
        Me.MatGUID = inMatProp
        Me.MatAng = inMatAngle
        Me.ShellType = inShellType
    End Sub
End Class

Partial Public Class cSAPAreaProp
    ''' <summary>A thick-shell property named by its thickness ("T0.25") of the steel material inMatProp.</summary>
    Public Sub New(ByVal inThickness As Double, ByVal inMatProp As String)
        Me.New(inThickness)
        Me.Name = "T" & Math.Round(inThickness, 3).ToString
        Me.Thickness = inThickness
        Me.Bending = inThickness
        Me.ShellType = 1 ' Shell thick
        Me.MatProp = New cSAPMaterial(inMatProp, eStandardMatUsage.DeckGirder, eMaterialTypes.Steel, "United States", "ASTM A992", "Grade 50")
        Me.MatAng = 0
    End Sub
End Class

Partial Public Class cSapModel
    ''' <summary>The area property of this thickness and steel material, added (with its material) when missing.</summary>
    Public Function AddToAreaProps(ByVal inThickness As Double, Optional ByVal inMat As String = "A992Fy50") As cSAPAreaProp
        For Each p As cSAPAreaProp In AreaProps
            If p.Thickness = inThickness AndAlso p.MatProp IsNot Nothing AndAlso p.MatProp.Name = inMat Then Return p
        Next
        Dim AreaProp As New cSAPAreaProp(inThickness, inMat)
        If AreaProps.Exists(Function(p) p.Name = AreaProp.Name) Then AreaProp.Name &= "-" & inMat
        If Not Materails.Exists(Function(m) m.Name = inMat) Then Materails.Add(AreaProp.MatProp)
        AreaProp.MatProp = Materails.Find(Function(m) m.Name = inMat)
        AreaProps.Add(AreaProp)
        Return AreaProp
    End Function
End Class
