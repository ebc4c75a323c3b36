' Models a bridge pier foundation built from a rectangular pile group, keeping pile geometry, soil
' and end-spring inputs as public fields and turning them into a FoundationGroup that holds one
' PileGroup. Values arrive through the constructors and unit-based defaults, an XML stream, a
' BridgeFoundationProperty, or the nested cTabProperties wrapper that a property grid edits. The
' required order is: set the fields, then UpdateSoilData (which reads PileLength, SoilCover,
' AverageKs, NKZones and ShearFactor), then CreateMainObjectsFromProperties (which reads
' SoilData). Grid edits only write the parent's fields, so the pile group is not rebuilt until one
' of the rebuild methods runs.
Imports ZENLELIX.NAUtil.Gr2D

Public Class PilePier
    Inherits BridgePierFrame

    ''' <summary>
    ''' Stored as a GUID string. The grid shows it as a material name through MaterialsHandler. New
    ''' objects start with an empty string.
    ''' </summary>
    Public PileMaterialGUID As String
    Public PileDiameter As Double
    Public PileLength As Double
    Public NPilesX As Integer
    Public NPilesY As Integer
    Public PileSpacingX As Double
    Public PileSpacingY As Double
    Public PileLengthAboveSoil As Double
    Public SoilCover As Double
    ''' <summary>
    ''' Set to 0 by the empty-object defaults and copied by InitializeMeFrom. It is not written to
    ''' or read from XML, and it is not passed to the pile group.
    ''' </summary>
    Public PileTipVertStiff As Double
    Public SoilData As cSoilDataForK
    ''' <summary>
    ''' Saved and loaded under the "ShearFactor" tag and passed only to PileGroup.Update. It is not
    ''' copied by InitializeMeFrom.
    ''' </summary>
    Public ShearSpringFactor As Double
    Public AverageKs As Double
    ''' <summary>
    ''' Number of soil zones. UpdateSoilData divides the soil depth by it to get the zone thickness.
    ''' </summary>
    Public NKZones As Integer
    ''' <summary>
    ''' Defaults to 0.1 and is the shear value UpdateSoilData hands to cSoilDataForK. It is not
    ''' saved to XML, so after a load it keeps the value the object already had.
    ''' </summary>
    Public ShearFactor As Double
    Public Spring As FoundationSpring

    ''' <summary>
    ''' Writes one node whose child lines match the tags ExtractFromXMLStream recognises. X0, Y0,
    ''' Z0, AngleAboutZ, PileTipVertStiff and ShearFactor are not written.
    ''' </summary>
    Public Overrides Sub AddToXMLStream(inStream As cXMLStream, inTag As String, inTab As String)

        'Check in stream
        If inStream Is Nothing Then Throw New cException(cException.eType.NullStream)

        'Start
        inStream.WriteNodeStart(inTag, inTab)

        'Add data

        'Open tag
        With inStream

            ' Must stay the first child line, because the reader reads exactly one line and
            ' expects this tag there.
            .WriteValueLine("ClassVersion", 1.0, inTab & inStream.Tab)

            'Data
            .WriteValueLine("Name", Me.Name, inTab & inStream.Tab)


            .WriteValueLine("PileDiameter", Me.PileDiameter, inTab & inStream.Tab)
            .WriteValueLine("PileLength", Me.PileLength, inTab & inStream.Tab)
            .WriteValueLine("AverageKs", Me.AverageKs, inTab & inStream.Tab)
            .WriteValueLine("NKZones", Me.NKZones, inTab & inStream.Tab)
            ' The "ShearFactor" tag carries ShearSpringFactor, not the ShearFactor field.
            .WriteValueLine("ShearFactor", Me.ShearSpringFactor, inTab & inStream.Tab)
            .WriteValueLine("PileMaterialGUID", Me.PileMaterialGUID, inTab & inStream.Tab)
            .WriteValueLine("NPilesX", Me.NPilesX, inTab & inStream.Tab)
            .WriteValueLine("NPilesY", Me.NPilesY, inTab & inStream.Tab)
            .WriteValueLine("PileSpacingX", Me.PileSpacingX, inTab & inStream.Tab)
            .WriteValueLine("PileSpacingY", Me.PileSpacingY, inTab & inStream.Tab)
            .WriteValueLine("PileLengthAboveSoil", Me.PileLengthAboveSoil, inTab & inStream.Tab)
            .WriteValueLine("SoilCover", Me.SoilCover, inTab & inStream.Tab)
            ' Spring and Layers are written only when present. On reading, a missing Spring leaves
            ' the current spring, and missing Layers leave the layers that UpdateSoilData
            ' generates.
            If Me.Spring IsNot Nothing Then .WriteValueLine("Spring", Me.Spring.AsString, inTab & inStream.Tab)
            If Me.SoilData IsNot Nothing AndAlso Me.SoilData.Layers IsNot Nothing Then .WriteValueLine("Layers", Me.SoilData.LayersText(), inTab & inStream.Tab)

            ' End tag
            .WriteNodeEnd(inTag, inTab)
        End With

    End Sub
    ''' <summary>
    ''' Reads lines until the tag equal to inEndTag, assigning each known tag and skipping unknown
    ''' ones. Reaching EOF before that tag ends the loop without regenerating SoilData or rebuilding
    ''' the foundation group.
    ''' </summary>
    Public Overrides Sub ExtractFromXMLStream(inStream As cXMLStream, inEndTag As String)

        'Check in stream
        If inStream Is Nothing Then Throw New cException(cException.eType.NullStream)

        'Check class version
        Dim Version As Integer = 0
        ' Parsed layers are held here until the end tag, because SoilData is regenerated there and
        ' would discard them if they were applied earlier.
        Dim SoilLayers As List(Of cSoilKVal) = Nothing
        ' Consumes exactly one line, which must be ClassVersion. Otherwise Version stays 0 and the
        ' check below throws.
        inStream.ReadNextLine()

        'Check Version
        If StrComp(inStream.TagText, "ClassVersion", vbTextCompare) = 0 Then
            ' ClassVersion is written as 1.0 and read back as the integer 1, the only version the
            ' check below accepts.
            Version = inStream.ValInteger
        End If

        'Check the version number
        If Version <= 0 OrElse Version > 1 Then
            Throw New cException(cException.eType.InvalidFileVersion)
        End If

        'Initialize;
        If Version <= 1 Then

            Do Until inStream.EOF = True

                'Next line
                inStream.ReadNextLine()

                'Check End tag
                Select Case inStream.TagText
                    Case "Name"
                        Me.Name = inStream.ValString
                    Case "PileDiameter"
                        Me.PileDiameter = inStream.ValDouble
                    Case "PileLength"
                        Me.PileLength = inStream.ValDouble
                    Case "AverageKs"
                        Me.AverageKs = inStream.ValDouble
                    Case "NKZones"
                        Me.NKZones = inStream.ValInteger
                    Case "ShearFactor"
                        Me.ShearSpringFactor = inStream.ValDouble
                    Case "PileMaterialGUID"
                        Me.PileMaterialGUID = inStream.ValString
                    Case "NPilesX"
                        Me.NPilesX = inStream.ValInteger
                    Case "NPilesY"
                        Me.NPilesY = inStream.ValInteger
                    Case "PileSpacingX"
                        Me.PileSpacingX = inStream.ValDouble
                    Case "PileSpacingY"
                        Me.PileSpacingY = inStream.ValDouble
                    Case "PileLengthAboveSoil"
                        Me.PileLengthAboveSoil = inStream.ValDouble
                    Case "SoilCover"
                        Me.SoilCover = inStream.ValDouble
                    Case "Spring"
                        ' Each Spring line builds a new FoundationSpring from its text, replacing
                        ' the previous spring object.
                        Me.Spring = New FoundationSpring
                        Me.Spring.UpdateFrom(inStream.ValString)
                    ' LayersFrom parses the text that LayersText produced in AddToXMLStream.
                    Case "Layers" : SoilLayers = cSoilDataForK.LayersFrom(inStream.ValString)
                    ' SoilData is regenerated from the loaded PileLength, SoilCover, AverageKs and
                    ' NKZones, and the saved layers, if any, replace its layers, before the pile
                    ' group is built, because the group takes SoilData as an input. Any earlier
                    ' SoilData is replaced.
                    Case inEndTag
                        UpdateSoilData()
                        If SoilLayers IsNot Nothing Then Me.SoilData.Layers = SoilLayers
                        CreateMainObjectsFromProperties()
                        Exit Sub
                    Case Else
                        'skip line
                End Select


            Loop
        Else
            Throw New cException(cException.eType.InvalidFileVersion)
        End If

    End Sub

    ''' <summary>
    ''' Returns a new wrapper on every call. It reads and writes this instance's fields directly
    ''' rather than a copy.
    ''' </summary>
    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function

    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryPile As String = "Pier Pile\3"
        Protected Const CategorySoilProperties As String = "Soil Properties\2"


        ''' <summary>
        ''' Every property getter and setter reads or writes this parent's fields. No setter
        ''' rebuilds SoilData or the foundation group.
        ''' </summary>
        Public Parent As PilePier

        ''' <summary>
        ''' Places the resource bitmap in a single current view. It also adds four lines in
        ''' transparent colour that trace the image outline from -Width/2 to Width/2 and from
        ''' -Height/2 to Height/2, so ComputeBounds sees the image's full extent without drawing a
        ''' visible frame.
        ''' </summary>
        Friend Overrides Function GetGrapicModel(UseLargeImage As Boolean) As ZENLELIX.NAUtil.Gr2D.cGraphicModel
            Dim grModel = New ZENLELIX.NAUtil.Gr2D.cGraphicModel
            Dim NameOf2D = "Pile Pier"       'to be localized

            Dim grImage As ZENLELIX.NAUtil.Gr2D.cGrEntImage
            If UseLargeImage Then
                grImage = New ZENLELIX.NAUtil.Gr2D.cGrEntImage(My.Resources._3_Pile_Pier_XL, NameOf2D)
            Else
                grImage = New ZENLELIX.NAUtil.Gr2D.cGrEntImage(My.Resources._3_Pile_Pier_L, NameOf2D)
            End If
            grImage.Width = grImage.Image.Size.Width
            grImage.Height = grImage.Image.Size.Height


            Dim transParentDP = New ZENLELIX.NAUtil.Gr2D.sDrawProperties(Color.Transparent)
            Dim myView = New ZENLELIX.NAUtil.Gr2D.sView2D(NameOf2D)
            myView.Caption.Visible = False


            Dim L As ZENLELIX.NAUtil.Gr2D.cLine2D

            L = New ZENLELIX.NAUtil.Gr2D.cLine2D(-grImage.Width / 2, -grImage.Height / 2, -grImage.Width / 2, grImage.Height / 2)
            L.DrawProperties = transParentDP
            myView.Lines.Add(L)

            L = New ZENLELIX.NAUtil.Gr2D.cLine2D(-grImage.Width / 2, grImage.Height / 2, grImage.Width / 2, grImage.Height / 2)
            L.DrawProperties = transParentDP
            myView.Lines.Add(L)

            L = New ZENLELIX.NAUtil.Gr2D.cLine2D(grImage.Width / 2, grImage.Height / 2, grImage.Width / 2, -grImage.Height / 2)
            L.DrawProperties = transParentDP
            myView.Lines.Add(L)

            L = New ZENLELIX.NAUtil.Gr2D.cLine2D(grImage.Width / 2, -grImage.Height / 2, -grImage.Width / 2, -grImage.Height / 2)
            L.DrawProperties = transParentDP
            myView.Lines.Add(L)

            '---add current view
            Dim myGrView As ZENLELIX.NAUtil.Gr2D.cGrView2D
            myGrView = New ZENLELIX.NAUtil.Gr2D.cGrView2D(" ", "SI", 1.0, 0.18, 0.18, 0.01)
            myGrView.IsCurrent = True

            myGrView.DrawnEntities.Add(grImage, "")
            myGrView.View2D = myView
            myGrView.View2D.UpdateEntitiesList()
            myGrView.ComputeBounds()

            grModel.GrObjects.Add(myGrView, "")


            GetGrapicModel = grModel

        End Function

        ''' <summary>
        ''' Returns the same resource bitmaps that GetGrapicModel wraps, choosing the XL image when
        ''' UseLargeImage is True and the L image otherwise.
        ''' </summary>
        Friend Overrides Function GetGrapicImage(UseLargeImage As Boolean) As Bitmap

            If UseLargeImage Then
                GetGrapicImage = My.Resources._3_Pile_Pier_XL
            Else
                GetGrapicImage = My.Resources._3_Pile_Pier_L
            End If

        End Function


        ''' <summary>
        ''' Draws a fixed plan and elevation from constants rather than from the parent's values.
        ''' With Scale 0.25, Sx = Sy = 0.5, Nx = 3 and Ny = 2, so the slab is Lx = 1.5 by Ly = 1.0.
        ''' </summary>
        Private Function DrawnGrapicModel() As ZENLELIX.NAUtil.Gr2D.cGraphicModel
            'Create model
            Dim grModel As New ZENLELIX.NAUtil.Gr2D.cGraphicModel

            'constants

            Dim Scale = 0.25

            Dim tSlab As Double = 1 * Scale
            Dim tPile As Double = 0.6 * Scale
            Dim rPile = 6 * Scale

            Dim Sx = 2 * Scale
            Dim Sy = 2 * Scale
            Dim Nx As Integer = 3
            Dim Ny As Integer = 2
            Dim Lx = Nx * Sx
            Dim Ly = Ny * Sy

            Dim DimOffSet = 0.3
            Dim DimLine As ZENLELIX.NAUtil.Gr2D.cDimLine2D

            'Plan view
            Dim pView As ZENLELIX.NAUtil.Gr2D.cGraphicObjects
            Dim Slab As ZENLELIX.NAUtil.Gr2D.cGrEntRectangle
            Dim Pile As ZENLELIX.NAUtil.Gr2D.cGrEntCircleInRect

            pView = New ZENLELIX.NAUtil.Gr2D.cGraphicObjects
            Slab = New ZENLELIX.NAUtil.Gr2D.cGrEntRectangle(0, 0, Lx, Ly)
            pView.Add(Slab, "")

            'add square pile
            Dim x0 = (Nx - 1) * Sx / 2
            Dim y0 = (Ny - 1) * Sy / 2

            For ix = 1 To Nx
                Dim p1x = (ix - 1) * Sx

                For iy = 1 To Ny
                    Dim p1y = (iy - 1) * Sy

                    Pile = New ZENLELIX.NAUtil.Gr2D.cGrEntCircleInRect(p1x - x0, p1y - y0, tPile)
                    pView.Add(Pile, "")

                Next
            Next


            'metrics
            pView.Move(-Lx / 2, 0, 0)

            DimLine = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Lx", New sPoint2D(-Lx / 2, Ly / 2), New sPoint2D(Lx / 2, Ly / 2), New sPoint2D(0, Ly / 2 + DimOffSet))
            DimLine.Move(-Lx / 2, 0)
            pView.Add(New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(DimLine), "")

            DimLine = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Ly", New sPoint2D(-Lx / 2, -Ly / 2), New sPoint2D(-Lx / 2, Ly / 2), New sPoint2D(-Lx / 2 - DimOffSet, 0))
            DimLine.Move(-Lx / 2, 0)
            pView.Add(New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(DimLine), "")

            DimLine = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Sx", New sPoint2D((-Lx + Sx) / 2, (Sy - Ly) / 2), New sPoint2D((-Lx + 3 * Sx) / 2, (Sy - Ly) / 2), New sPoint2D(0, -Ly / 2 - DimOffSet))
            DimLine.Move(-Lx / 2, 0)
            pView.Add(New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(DimLine), "")

            DimLine = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Sy", New sPoint2D((Lx - Sx) / 2, (-Ly + 3 * Sy) / 2), New sPoint2D((Lx - Sx) / 2, (Sy - Ly) / 2), New sPoint2D(Lx / 2 + DimOffSet, 0))
            DimLine.Move(-Lx / 2, 0)
            pView.Add(New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(DimLine), "")

            DimLine = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("D", New sPoint2D((-Lx + 3 * Sx) / 2 - tPile / 2, (Ly - Sy - tPile) / 2), New sPoint2D((-Lx + 3 * Sx) / 2 + tPile / 2, (Ly - Sy - tPile) / 2), New sPoint2D(0, (Ly - Sy) / 2 + tPile / 2 + DimOffSet))
            DimLine.Move(-Lx / 2, 0)
            pView.Add(New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(DimLine), "")

            grModel.GrObjects.AddRange(pView)

            'elevation
            Dim ElView As ZENLELIX.NAUtil.Gr2D.cGraphicObjects
            Dim Pier As ZENLELIX.NAUtil.Gr2D.cGrEntRectangle

            ElView = New ZENLELIX.NAUtil.Gr2D.cGraphicObjects
            Slab = New ZENLELIX.NAUtil.Gr2D.cGrEntRectangle(0, 0, Lx, tSlab)
            ElView.Add(Slab, "")

            For x = 1 To Nx
                Dim p1x = (x - 1) * Sx

                Pier = New ZENLELIX.NAUtil.Gr2D.cGrEntRectangle(0, 0, tPile, rPile)
                ' The x offset p1x + Sx/2 - Lx/2 gives -0.5, 0 and 0.5, the same columns as the
                ' plan piles. The y offset is -(rPile/2 + tSlab/2) = -(0.75 + 0.125) = -0.875.
                Pier.Move(p1x + Sx / 2 - Lx / 2, -(rPile / 2 + tSlab / 2), 0)
                ElView.Add(Pier, "")
            Next

            ElView.Move(Lx, 0, 0)

            'metrics

            DimLine = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Lx", New sPoint2D(-Lx / 2, tSlab / 2), New sPoint2D(Lx / 2, tSlab / 2), New sPoint2D(0, (tSlab / 2 + DimOffSet)))
            DimLine.Move(Lx, 0)
            ElView.Add(New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(DimLine), "")

            DimLine = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("T", New sPoint2D((Lx / 2), tSlab / 2), New sPoint2D(Lx / 2, -tSlab / 2), New sPoint2D(Lx / 2 + DimOffSet, 0))
            DimLine.Move(Lx, 0)
            ElView.Add(New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(DimLine), "")

            ' Dimension H1 spans the pile height rPile below the slab underside, from -tSlab/2 =
            ' -0.125 down to -1.625.
            DimLine = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("H1", New sPoint2D(Lx / 2, -tSlab / 2), New sPoint2D((Lx / 2), -tSlab / 2 - rPile), New sPoint2D(Lx / 2 + DimOffSet, 0))
            DimLine.Move(Lx, 0)
            ElView.Add(New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(DimLine), "")

            grModel.GrObjects.AddRange(ElView)

            DrawnGrapicModel = grModel

        End Function


        ''' <summary>
        ''' Stores the parent and caption before UpdateBrowsableProperties runs, so the parent is
        ''' already set when the base logic evaluates the properties.
        ''' </summary>
        Public Sub New(inObj As PilePier, inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        'Inputs for the pile pier

        <cCategoryAttribute(CategoryGeneral),
         cDisplayNameAttribute("Name"),
         Browsable(True),
         [ReadOnly](False),
         cDescription("Name of pile pier foundation.")>
        Public Overrides Property Name() As String
            Get
                Name = Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property
        ''' <summary>
        ''' Under the ShouldSerialize naming convention, returning False tells the grid this value
        ''' never needs persisting, so it is not shown in bold as changed. The same pattern repeats
        ''' for every property below.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            ShouldSerializeName = False
        End Function

        <cCategoryAttribute(CategoryPile),
        cDisplayNameAttribute("Material"),
        Browsable(True),
        [ReadOnly](False),
        Editor(GetType(cComboBoxEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cComboBoxConverter)),
        cDescription("The material used for pile pier."),
        cUnitAttribute(cDisplayUnit.eType.GeneralText)>
        Public Shadows Property PileMat() As String
            Get
                ' The parent stores a GUID, but the grid shows and edits a material name.
                ' Conversion goes through MaterialsHandler in both directions.
                PileMat = MaterialsHandler.GetMaterialName(Parent.PileMaterialGUID)
            End Get
            Set(ByVal value As String)
                MaterialsHandler.SetMaterial(Parent.PileMaterialGUID, value)
            End Set
        End Property
        Private Function ShouldSerializePileMat() As Boolean
            ShouldSerializePileMat = False
        End Function

        <cCategoryAttribute(CategoryPile),
        cDisplayNameAttribute("Diameter, D"),
        Browsable(True),
        [ReadOnly](False),
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter)),
        cDescription("Diameter of pile pier."),
        cUnitAttribute(cDisplayUnit.eType.Length)>
        Public Property PileDia() As Double
            Get
                PileDia = Parent.PileDiameter
            End Get
            Set(value As Double)
                Parent.PileDiameter = value
            End Set
        End Property
        Private Function ShouldSerializePileDia() As Boolean
            ShouldSerializePileDia = False
        End Function

        <cCategoryAttribute(CategoryPile),
        cDisplayNameAttribute("Length, H"),
        Browsable(True),
        [ReadOnly](False),
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter)),
        cDescription("Total length, from insertion point to tip of pile."),
        cUnitAttribute(cDisplayUnit.eType.Length)>
        Public Property PileLength() As Double
            Get
                PileLength = Parent.PileLength
            End Get
            Set(value As Double)
                Parent.PileLength = value
            End Set
        End Property
        Private Function ShouldSerializePileLength() As Boolean
            ShouldSerializePileLength = False
        End Function

        <cCategoryAttribute(CategoryPile),
        cDisplayNameAttribute("End Spring"),
        Browsable(True),
        [ReadOnly](False),
        Editor(GetType(FoundationSpringEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(System.ComponentModel.TypeConverter)),
        cDescription("Values of springs at the pile end to represent lateral and vertical subgrade modulus of soil.")>
        Public Shadows Property Spring As FoundationSpring
            Get
                Return Parent.Spring
            End Get
            Set(value As FoundationSpring)
                Parent.Spring = value
            End Set
        End Property
        Private Function ShouldSerializeSpring() As Boolean
            ShouldSerializeSpring = False
        End Function

        <cCategoryAttribute(CategorySoilProperties),
         cDisplayNameAttribute("Soil Cover, Sc"),
         Browsable(True),
         [ReadOnly](False),
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter)),
         cDescription("The distance above the insertion point where soil layers start."),
         cUnitAttribute(cDisplayUnit.eType.Length)>
        Public Property SoilCover() As Double
            Get
                SoilCover = Parent.SoilCover
            End Get
            Set(value As Double)
                Parent.SoilCover = value
            End Set
        End Property
        Private Function ShouldSerializeSoilCover() As Boolean
            ShouldSerializeSoilCover = False
        End Function

        <cCategoryAttribute(CategorySoilProperties),
        cDisplayNameAttribute("Layer Properties"),
        Browsable(True),
        [ReadOnly](False),
        Editor(GetType(cSoilDataForKEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(System.ComponentModel.TypeConverter)),
        cDescription("Values of lateral modulus of subgrade reaction in soil layers.")>
        Public Shadows Property SoilData As cSoilDataForK
            Get
                Return Parent.SoilData
            End Get
            Set(value As cSoilDataForK)
                Parent.SoilData = value
            End Set
        End Property
        Private Function ShouldSerializeSoilData() As Boolean
            ShouldSerializeSoilData = False
        End Function


        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Only the PileMat property, matched case-insensitively, goes through MaterialsHandler.
        ''' Every other value is returned unchanged, whatever ConvertUnits and ShowFormatted say.
        ''' </summary>
        Public Overrides Function ConvertTo(PropertyName As String, PropertyValue As Object, ConvertUnits As Boolean, ShowFormatted As Boolean, Optional MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit) As Object
            Dim ToVal As Object

            Select Case StrComp("PileMat", PropertyName, vbTextCompare)
                Case 0
                    ToVal = MaterialsHandler.ConvertTo(PropertyValue)
                Case Else
                    ToVal = PropertyValue
            End Select

            Return ToVal

        End Function
        ''' <summary>
        ''' Mirror of ConvertTo. PileMat input goes through MaterialsHandler.ConvertFrom, and any
        ''' other value is passed back as given.
        ''' </summary>
        Public Overrides Function ConvertFrom(PropertyName As String, Value As Object, ConvertUnits As Boolean, Optional MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit, Optional MyEnumType As System.Type = Nothing) As Object
            Dim FromVal As Object
            Select Case StrComp("PileMat", PropertyName, vbTextCompare)
                Case 0
                    FromVal = MaterialsHandler.ConvertFrom(Value)
                Case Else
                    FromVal = Value
            End Select

            Return FromVal

        End Function
        ''' <summary>
        ''' Fills the drop-down list only for PileMat. For any other property, DescriptionList is
        ''' left untouched.
        ''' </summary>
        Public Overrides Sub GetDescriptionList(PropertyName As String, ByRef DescriptionList() As String, Optional ByRef SortType As cComboBoxEditor.eSortType = cComboBoxEditor.eSortType.None)
            Select Case StrComp("PileMat", PropertyName, vbTextCompare)
                Case 0
                    MaterialsHandler.GetDescriptionList(DescriptionList)
            End Select
        End Sub

#Region " Name Attributes Classes "

        ''' <summary>
        ''' Display-name attribute tied to cTabProperties through MyType, as the base class
        ''' requires.
        ''' </summary>
        Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Public Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Fixes the grid's display order for the seven properties: name, material, diameter,
        ''' length, spring, soil cover, then layers.
        ''' </summary>
        Class PropertyNameSorter : Inherits cPropertyNameSorterBase

            Public Sub New()
                SortOrder = {
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.Name),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.PileMat),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.PileDia),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.PileLength),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.Spring),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.SoilCover),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.SoilData)
                }
            End Sub

        End Class

#End Region

    End Class


    ''' <summary>
    ''' The parameterless constructor always initialises, by forwarding True.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' Passes False to the base constructor, so this class decides here whether Initialize runs.
    ''' </summary>
    Public Sub New(DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub
    ''' <summary>
    ''' Copy constructor, used by Clone. It copies from value through InitializeMeFrom instead of
    ''' Initialize.
    ''' </summary>
    Public Sub New(value As PilePier)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' With another PilePier, copies its fields, clones its SoilData and Spring when they are not
    ''' Nothing, then rebuilds the pile group. With Nothing or another type, it applies the
    ''' empty-object defaults instead.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        'Initialize me from another object

        Dim AssignEmpty As Boolean = True
        If inValue IsNot Nothing Then
            Dim value As PilePier = TryCast(inValue, PilePier)
            If value IsNot Nothing Then
                'OK We can assign from value
                AssignEmpty = False

                Me.PileMaterialGUID = value.PileMaterialGUID
                Me.PileDiameter = value.PileDiameter

                Me.PileLength = value.PileLength
                Me.NPilesX = value.NPilesX
                Me.NPilesY = value.NPilesY
                Me.PileSpacingX = value.PileSpacingX
                Me.PileSpacingY = value.PileSpacingY

                Me.PileLengthAboveSoil = value.PileLengthAboveSoil
                Me.SoilCover = value.SoilCover

                Me.AverageKs = value.AverageKs
                Me.NKZones = value.NKZones

                Me.PileTipVertStiff = value.PileTipVertStiff
                Me.ShearFactor = value.ShearFactor

                'foundation spring
                If value.SoilData IsNot Nothing Then
                    Me.SoilData = value.SoilData.Clone()
                End If

                If value.Spring IsNot Nothing Then
                    Me.Spring = value.Spring.Clone()
                End If

                'update derived properties here
                CreateMainObjectsFromProperties()

            End If
        End If

        ' Taken when inValue is Nothing or not a PilePier. It sets the name, template type, a 1 by
        ' 1 grid at spacing 1, five zones and the shear value, and then the unit-dependent
        ' defaults.
        If AssignEmpty Then
            Name = "Pile Pier"
            PierFrameType = Templates.PilePier

            'intialize from empty object or not an object of the same class
            Me.NPilesX = 1
            Me.NPilesY = 1
            Me.PileSpacingX = 1
            Me.PileSpacingY = 1

            Me.NKZones = 5
            Me.PileTipVertStiff = 0
            Me.ShearFactor = 0.1

            Me.Spring = New FoundationSpring(-1, -1, -1, -1, 0, 0)

            PileMaterialGUID = ""

            'set default values
            InitializeDefaultValues()

        End If

    End Sub

    'Initialize the default values for properties
    Private Sub InitializeDefaultValues()
        ' Chooses US defaults for ft and inch, and SI defaults for cm, m and mm. Any other length
        ' unit matches no case, so no geometry, soil data or pile group is set.
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.ft
                InitializeDefaultValuesInUS()
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.cm, ZENLELIX.NAUtil.Common.eLengthUnitType.m, ZENLELIX.NAUtil.Common.eLengthUnitType.mm
                InitializeDefaultValuesInSI()
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.inch
                InitializeDefaultValuesInUS()
        End Select
    End Sub
    ''' <summary>
    ''' Dimensions are scaled by the application's length factor. The diameter is 4*12 = 48 units
    ''' and the length is 500 units before scaling. With the five default zones, UpdateSoilData
    ''' gives (500 + 42)/5 = 108.4 units per zone, before scaling.
    ''' </summary>
    Private Sub InitializeDefaultValuesInUS()
        Dim LengthF = xApp.GetLengthFactor()
        Dim ForceF = xApp.GetForceFactor()


        Me.PileDiameter = 4 * 12 * LengthF
        Me.PileLength = 500 * LengthF
        Me.PileLengthAboveSoil = 150 * LengthF

        Me.SoilCover = 42 * LengthF


        'averaged ks values
        Me.AverageKs = 0.1 * ForceF / (LengthF ^ 3)

        ' Must follow the assignments above, because UpdateSoilData reads PileLength, SoilCover
        ' and AverageKs. CreateMainObjectsFromProperties then uses the new SoilData.
        UpdateSoilData()

        Me.X0 = 0
        Me.Y0 = 0
        Me.Z0 = 0

        Me.AngleAboutZ = 0

        'update derived properties here
        CreateMainObjectsFromProperties()


    End Sub
    Private Sub InitializeDefaultValuesInSI()
        Dim LengthF = xApp.GetLengthFactor()
        Dim ForceF = xApp.GetForceFactor()

        Me.PileDiameter = 1 * LengthF
        Me.PileLength = 12.5 * LengthF
        Me.PileLengthAboveSoil = 3.8 * LengthF

        Me.SoilCover = 1 * LengthF


        'averaged ks values
        Me.AverageKs = 27 * 1000 * ForceF / (LengthF ^ 3)

        UpdateSoilData()

        Me.X0 = 0
        Me.Y0 = 0
        Me.Z0 = 0

        Me.AngleAboutZ = 0

        'update derived properties here
        CreateMainObjectsFromProperties()

    End Sub

    ''' <summary>
    ''' Re-runs only the unit-based defaults. Pile counts, spacings, NKZones, Spring, ShearFactor
    ''' and Name keep their current values.
    ''' </summary>
    Public Sub ResetToDefaults()
        InitializeDefaultValues()
    End Sub


    Public Overrides Function Clone() As cModelBase
        Dim Result As New PilePier(Me)

        Return Result
    End Function

    ''' <summary>
    ''' Replaces Foundation with a new group holding a single PileGroup built from the current
    ''' fields and SoilData, discarding any previous group. ShearSpringFactor is not among the
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub CreateMainObjectsFromProperties()
        'Recreate the foundation property and (soon) model

        Me.Foundation = New FoundationGroup

        Dim PileGr As New PileGroup("PilePier1", "", 0, 0, 0, 1, Me.PileMaterialGUID, Me.PileDiameter, Me.PileLength, Me.NPilesX, Me.NPilesY, Me.PileSpacingX, Me.PileSpacingY, Me.Spring, Me.SoilCover, Me.AverageKs, Me.NKZones, Me.SoilData)
        Me.Foundation.Add(PileGr)

    End Sub

    ''' <summary>
    ''' Updates the existing first PileGroup in place, this time also passing ShearSpringFactor.
    ''' When Foundation is Nothing, empty, or its first item is not a PileGroup, nothing happens and
    ''' no group is created.
    ''' </summary>
    Public Overrides Sub UpdateMainObjectsFromProperties()


        If Me.Foundation IsNot Nothing AndAlso Me.Foundation.Count > 0 Then
            Dim PileGr = TryCast(Me.Foundation(0), PileGroup)
            If PileGr IsNot Nothing Then
                PileGr.Update("", 0, 0, 0, 1, Me.PileMaterialGUID, Me.PileDiameter, Me.PileLength, Me.NPilesX, Me.NPilesY, Me.PileSpacingX, Me.PileSpacingY, Me.Spring, Me.SoilCover, Me.AverageKs, Me.NKZones, Me.SoilData, Me.ShearSpringFactor)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Always builds a new cSoilDataForK, so any custom layers on the previous SoilData are lost
    ''' unless they are reapplied afterwards, as ExtractFromXMLStream does.
    ''' </summary>
    Protected Sub UpdateSoilData()
        ' Zone thickness is (PileLength + SoilCover) / NKZones. With the SI defaults, (12.5 +
        ' 1) / 5 = 2.7 per zone. NKZones of 0 gives an infinite thickness instead of an
        ' exception, because this is floating-point division.
        Me.SoilData = New cSoilDataForK(2, Me.NKZones, (Me.PileLength + Me.SoilCover) / Me.NKZones, Me.AverageKs, ShearFactor)
    End Sub

    ''' <summary>
    ''' Copies the shared foundation fields and then rebuilds the pile group. Unlike
    ''' InitializeMeFrom, it calls no Clone on Spring and SoilData, and it leaves ShearFactor,
    ''' ShearSpringFactor and PileTipVertStiff unchanged.
    ''' </summary>
    Public Overrides Sub FromBridgeFoundationProperty(obj As BridgeFoundationProperty)
        Me.PileMaterialGUID = obj.PileMaterialGUID
        Me.PileDiameter = obj.PileDiameter

        Me.PileLength = obj.PileLength
        Me.NPilesX = obj.NPilesX
        Me.NPilesY = obj.NPilesY
        Me.PileSpacingX = obj.PileSpacingX
        Me.PileSpacingY = obj.PileSpacingY

        Me.PileLengthAboveSoil = obj.PileLengthAboveSoil
        ' Assigned exactly as received, so a Nothing spring or soil data from obj becomes Nothing
        ' here and is passed on to the new PileGroup.
        Me.Spring = obj.Spring
        Me.SoilCover = obj.SoilCover

        Me.AverageKs = obj.AverageKs
        Me.NKZones = obj.NKZones

        Me.SoilData = obj.SoilData

        'update derived properties here
        CreateMainObjectsFromProperties()

    End Sub
    ''' <summary>
    ''' Mirror of FromBridgeFoundationProperty, adding TemplateType from PierFrameType. Spring and
    ''' SoilData are assigned without calling Clone.
    ''' </summary>
    Public Overrides Function ToBridgeFoundationProperty() As BridgeFoundationProperty
        Dim Result As New BridgeFoundationProperty
        With Result
            .TemplateType = PierFrameType
            .PileMaterialGUID = Me.PileMaterialGUID
            .PileDiameter = Me.PileDiameter

            .PileLength = Me.PileLength
            .NPilesX = Me.NPilesX
            .NPilesY = Me.NPilesY
            .PileSpacingX = Me.PileSpacingX
            .PileSpacingY = Me.PileSpacingY

            .PileLengthAboveSoil = Me.PileLengthAboveSoil
            .Spring = Me.Spring
            .SoilCover = Me.SoilCover

            .AverageKs = Me.AverageKs
            .NKZones = Me.NKZones

            .SoilData = Me.SoilData
        End With

        Return Result
    End Function

End Class
