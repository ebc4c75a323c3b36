''' <summary>
''' Holds the materials, properties and objects of the analysis model.
''' </summary>
Public Class cSapModel

    ''' <summary>
    ''' Material list searched by usage in GetMaterailProp; AddStandardMaterials fills it with one
    ''' material for each of the nine usages, so after that call every usage resolves to a material.
    ''' </summary>
    Public Property Materails As cSAPMaterials
    Public Property Frames As cSAPFrames
    Public Property FrameProps As cSAPFrameProps
    Public Property Cables As cSAPCables
    Public Property CableProps As cSAPCableProps
    Public Property Grids As cSAPGrids
    Public Property Restraints As cSAPRestraints
    Public Property Solids As cSAPSolids
    Public Property Groups As cSAPGroups
    Public Property Areas As cSapAreas
    Public Property AreaProps As cSAPAreaProps
    Public Property Constraints As List(Of cSAPConstraint)

    ''' <summary>
    ''' Only Areas, AreaProps, Constraints and Materails are created here, so FrameProps and
    ''' CableProps must be assigned before GetFrameProperty or GetCableProperty loop over them.
    ''' </summary>
    Public Sub New()
        Areas = New cSapAreas
        AreaProps = New cSAPAreaProps
        Constraints = New List(Of cSAPConstraint)
        Materails = New cSAPMaterials
    End Sub

    ''' <summary>
    ''' Returns the area property with the given thickness and material usage, adding it when missing.
    ''' </summary>
    Public Function AddToAreaProps(inThickness As Double, inMatUsage As eStandardMatUsage) As cSAPAreaProp
        Dim AreaProp As cSAPAreaProp
        Dim Found As Boolean = False
        Dim FoundIndex As Integer = 0

        ' Linear search comparing the exact Double thickness and the material usage, first match
        ' wins: 0.25 with DeckSlab reuses a stored 0.25 DeckSlab entry, while 0.25 with Pylon adds
        ' a new one.
        For i As Integer = 0 To AreaProps.Count - 1
            If AreaProps(i).Thickness = inThickness And AreaProps(i).MatProp.Usage = inMatUsage Then
                Found = True
                FoundIndex = i
                Exit For
            End If
        Next

        If Not Found Then
            ' The new property takes its material from GetMaterailProp, which yields Nothing for a
            ' usage not in Materails, so AddStandardMaterials should run first.
            Dim NewProp As New cSAPAreaProp(inThickness)
            NewProp.MatProp = GetMaterailProp(inMatUsage)
            AreaProps.Add(NewProp)
            AreaProp = NewProp
        Else
            AreaProp = AreaProps(FoundIndex)
        End If

        Return AreaProp
    End Function

    ''' <summary>
    ''' Fills the material list with the standard bridge materials.
    ''' </summary>
    Public Sub AddStandardMaterials()
        ' Clearing first keeps repeated calls from stacking duplicate entries; properties created
        ' earlier still reference the material objects removed here.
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
    ''' Does not consult Materails: Cables maps to "A709Gr50" and every other usage to "4000psi",
    ''' and one branch always replaces the initial value.
    ''' </summary>
    Public Function GetMaterialName(inType As eStandardMatUsage) As String
        Dim MaterialName As String = "A709Gr50"
        Select Case inType
            Case eStandardMatUsage.Cables
                MaterialName = "A709Gr50"
            Case Else
                MaterialName = "4000psi"
        End Select
        Return MaterialName
    End Function

    ''' <summary>
    ''' Returns the matching frame property, adding it when missing. Only for prismatic sections.
    ''' </summary>
    Public Function GetFrameProperty(inMatUsage As eStandardMatUsage, inXS1 As cFrameSection, inXS2 As cFrameSection) As cSAPFrameProp
        Dim FrameProp As cSAPFrameProp = Nothing

        ' Only a prismatic member, where both end sections match, gets a property; otherwise
        ' Nothing is returned and FrameProps is left unchanged.
        If inXS1.IsSameWith(inXS2) Then
            For Each Prop As cSAPFrameProp In FrameProps
                ' Matches on usage, shape and the three dimensions but not the name, so a second
                ' section with equal dimensions receives the first section's property and name.
                If Prop.MatUsage = inMatUsage And Prop.SectionType = inXS1.Shape AndAlso (Prop.T2 = inXS1.TotalB And Prop.T3 = inXS1.TotalD And Prop.WallT = inXS1.WallT) Then
                    FrameProp = Prop
                    Exit For
                End If
            Next

            If FrameProp Is Nothing Then
                FrameProp = New cSAPFrameProp
                ' TotalB goes to T2 and TotalD to T3, the same mapping the comparison above uses,
                ' so the next identical request finds this entry.
                FrameProp.Name = inXS1.Name
                FrameProp.SectionType = inXS1.Shape
                FrameProp.MatProp = GetMaterailProp(inMatUsage)
                FrameProp.T2 = inXS1.TotalB
                FrameProp.T3 = inXS1.TotalD
                FrameProp.WallT = inXS1.WallT
                FrameProp.MatUsage = inMatUsage
                FrameProps.Add(FrameProp)
            End If
        End If

        Return FrameProp
    End Function

    ''' <summary>
    ''' Returns the matching shell property, adding it when missing.
    ''' </summary>
    Public Function GetShellProperty(inMatUsage As eStandardMatUsage, inTh1 As Double) As cSAPAreaProp
        Dim ShellProp As cSAPAreaProp = Nothing

        ' Same lookup-or-add rule as AddToAreaProps: usage plus exact thickness, first match
        ' returned.
        For Each Prop As cSAPAreaProp In AreaProps
            If Prop.MatProp.Usage = inMatUsage And Prop.Thickness = inTh1 Then
                ShellProp = Prop
                Exit For
            End If
        Next

        If ShellProp Is Nothing Then
            ShellProp = New cSAPAreaProp(inTh1)
            ShellProp.MatProp = GetMaterailProp(inMatUsage)
            AreaProps.Add(ShellProp)
        End If

        Return ShellProp
    End Function

    ''' <summary>
    ''' Returns the matching cable property, adding it when missing.
    ''' </summary>
    Public Function GetCableProperty(inName As String, inMatUsage As eStandardMatUsage, inDia As Double) As cSAPCableProp
        Dim CableProp As cSAPCableProp = Nothing

        ' Only usage and diameter are compared; inName is used just when a property is created, so
        ' asking for "C2" at a diameter already stored as "C1" returns C1.
        For Each Prop As cSAPCableProp In CableProps
            If Prop.MatUsage = inMatUsage AndAlso Prop.T3 = inDia Then
                CableProp = Prop
                Exit For
            End If
        Next

        If CableProp Is Nothing Then
            CableProp = New cSAPCableProp
            CableProp.Name = inName
            CableProp.MatProp = GetMaterailProp(inMatUsage)
            CableProp.T3 = inDia
            CableProp.MatUsage = inMatUsage
            CableProps.Add(CableProp)
        End If

        Return CableProp
    End Function

    ''' <summary>
    ''' Returns the material with the given usage, or Nothing.
    ''' </summary>
    Public Function GetMaterailProp(inMatUsage As eStandardMatUsage) As cSAPMaterial
        Dim Material As cSAPMaterial = Nothing

        ' The first material with the usage wins; an empty list, as before AddStandardMaterials,
        ' gives Nothing.
        For Each Item As cSAPMaterial In Materails
            If Item.Usage = inMatUsage Then
                Material = Item
                Exit For
            End If
        Next

        Return Material
    End Function

End Class
