Imports ZENLELIX.NAUtil.Gr3D

' The members of 007's and 001's copies of the analysis-model classes (cSapArea, cSAPAreaProp, cSapModel,
' sSAPMeshOptions) that the template library (001) calls; the classes themselves are 010's.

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
    ''' <summary>A thin-shell property named by its thickness ("T0.25") of the steel material inMatProp.</summary>
    Public Sub New(ByVal inThickness As Double, ByVal inMatProp As String)
        Me.New(inThickness)
        Me.Name = "T" & Math.Round(inThickness, 3).ToString
        Me.Thickness = inThickness
        Me.Bending = inThickness
        Me.ShellType = eShellTypes.ShellThin
        Me.MatProp = New cSAPMaterial(inMatProp, eStandardMatUsage.DeckGirder, eMaterialTypes.Steel, "United States", "ASTM A992", "Grade 50")
        Me.MatAng = 0
    End Sub
End Class

Partial Public Class cSapModel
    ''' <summary>
    ''' Fills the material list with the cable-stayed bridge template's standard materials, one per
    ''' usage (001's cSapModel; the bridge template calls it without an engine model).
    ''' </summary>
    Public Sub AddStandardMaterials()
        Materails.Clear()
        With Materails
            .Add(New cSAPMaterial("Deck Slab RC", eStandardMatUsage.DeckSlab, eMaterialTypes.Concrete, "United States", "Customary", "f'c 5000 psi"))
            .Add(New cSAPMaterial("Deck Girder RC", eStandardMatUsage.DeckGirder, eMaterialTypes.Concrete, "United States", "Customary", "f'c 5000 psi"))
            .Add(New cSAPMaterial("Deck beam RC", eStandardMatUsage.DeckBeams, eMaterialTypes.Concrete, "United States", "Customary", "f'c 5000 psi"))
            .Add(New cSAPMaterial("Cables", eStandardMatUsage.Cables, eMaterialTypes.Steel, "United States", "ASTM A416", "Grade 270"))
            .Add(New cSAPMaterial("Pylon RC", eStandardMatUsage.Pylon, eMaterialTypes.Concrete, "United States", "Customary", "f'c 5000 psi"))
            .Add(New cSAPMaterial("Pipe Cap", eStandardMatUsage.PileCap, eMaterialTypes.Concrete, "United States", "Customary", "f'c 5000 psi"))
            .Add(New cSAPMaterial("Piles", eStandardMatUsage.Piles, eMaterialTypes.Concrete, "United States", "Customary", "f'c 5000 psi"))
            .Add(New cSAPMaterial("Pier RC", eStandardMatUsage.Pier, eMaterialTypes.Concrete, "United States", "Customary", "f'c 5000 psi"))
            .Add(New cSAPMaterial("Piper Footing", eStandardMatUsage.PierFooting, eMaterialTypes.Concrete, "United States", "Customary", "f'c 5000 psi"))
        End With
    End Sub

    ''' <summary>
    ''' The piping template's area property (007's cSapModel.AddToAreaProps(thickness, material name)): the
    ''' stored one of inProp's thickness and material name, else inProp, added with its material.
    ''' </summary>
    Public Function AddToAreaProps(ByVal inProp As cSAPAreaProp) As cSAPAreaProp
        Dim found = AreaProps.Find(Function(p) p.Thickness = inProp.Thickness AndAlso p.MatProp IsNot Nothing AndAlso p.MatProp.Name = inProp.MatProp.Name)
        If found IsNot Nothing Then Return found
        AreaProps.Add(inProp)
        If Not Materails.Exists(Function(m) m.Name = inProp.MatProp.Name) Then Materails.Add(inProp.MatProp)
        Return inProp
    End Function
End Class

''' <summary>The cable-stayed bridge template's mesh choice for its pylons.</summary>
Partial Public Structure sSAPMeshOptions
    Public Pylons As MeshForPylons
End Structure

Public Enum MeshForPylons
    Frame
End Enum
