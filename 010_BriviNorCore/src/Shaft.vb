' Models a bridge pier frame whose foundation is a group of drilled shafts, set up by a pile grid,
' shaft and base sizes, an optional hollow wall, a soil cover, soil stiffness zones and an end
' spring. The Shaft fields are the state everything else shares: CreateMainObjectsFromProperties
' turns them into a FoundationGroup holding one PileGroupShaft, and
' UpdateMainObjectsFromProperties pushes later edits into that same pier. The nested
' cTabProperties class exposes a subset of the fields to a property grid by reading and writing
' through its Parent. The fields are also saved to and loaded from an XML stream and copied to and
' from a BridgeFoundationProperty. UpdateSoilData must run before the foundation is built, because
' the pier is handed the current SoilData.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports BelvoTec
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class Shaft
    Inherits BridgePierFrame

    Public PileMaterialGUID As String
    Public PileDiameter As Double
    Public PileLength As Double
    Public PileBaseDiameter As Double
    Public PileBaseLength As Double
    Public NPilesX As Integer
    Public NPilesY As Integer
    Public PileSpacingX As Double
    Public PileSpacingY As Double
    Public PileLengthAboveSoil As Double
    Public PileWallThickness As Double
    ''' <summary>
    ''' Selects a hollow section. The property-grid setters keep PileWallThickness at or below 0.49
    ''' of PileDiameter.
    ''' </summary>
    Public ShaftIsHollow As Boolean
    Public SoilCover As Double
    Public PileTipVertStiff As Double
    Public AverageKs As Double
    Public ShearSpringFactor As Double
    ''' <summary>
    ''' Number of stiffness zones along the shaft. UpdateSoilData divides by it, so it must stay
    ''' above zero.
    ''' </summary>
    Public NKZones As Integer
    Public SoilData As cSoilDataForK

    ''' <summary>
    ''' Fed to the cSoilDataForK constructor in UpdateSoilData. It is kept apart from
    ''' ShearSpringFactor, which is saved under the XML tag "ShearFactor" and passed only to the
    ''' pier's Update call.
    ''' </summary>
    Public ShearFactor As Double
    Public Spring As FoundationSpring

    ''' <summary>
    ''' Writes one node, opened and closed with inTag, that holds a version line followed by one
    ''' value line per field. ExtractFromXMLStream reads these lines back under the same tags.
    ''' </summary>
    Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
        If inStream Is Nothing Then Throw New cException(cException.eType.XMLStreamNoObject)
        Call inStream.WriteNodeStart(inTag, inTab)

        With inStream
            Call .WriteValueLine("ClassVersion", 1.0, inTab & inStream.Tab)
            Call .WriteValueLine("Name", Name, inTab & inStream.Tab)
            ' Only the values written here are read back.
            Call .WriteValueLine("PileDiameter", PileDiameter, inTab & inStream.Tab)
            Call .WriteValueLine("PileLength", PileLength, inTab & inStream.Tab)
            Call .WriteValueLine("PileBaseDiameter", PileBaseDiameter, inTab & inStream.Tab)
            Call .WriteValueLine("PileBaseLength", PileBaseLength, inTab & inStream.Tab)
            ' The tag names do not always match the field names. "WallThickness" holds
            ' PileWallThickness and "ShearFactor" holds ShearSpringFactor, and the reader maps
            ' them back the same way.
            Call .WriteValueLine("WallThickness", PileWallThickness, inTab & inStream.Tab)
            Call .WriteValueLine("IsHollow", ShaftIsHollow, inTab & inStream.Tab)
            Call .WriteValueLine("AverageKs", AverageKs, inTab & inStream.Tab)
            Call .WriteValueLine("NKZones", NKZones, inTab & inStream.Tab)
            Call .WriteValueLine("ShearFactor", ShearSpringFactor, inTab & inStream.Tab)
            Call .WriteValueLine("PileMaterialGUID", PileMaterialGUID, inTab & inStream.Tab)
            Call .WriteValueLine("NPilesX", NPilesX, inTab & inStream.Tab)
            Call .WriteValueLine("NPilesY", NPilesY, inTab & inStream.Tab)
            Call .WriteValueLine("PileSpacingX", PileSpacingX, inTab & inStream.Tab)
            Call .WriteValueLine("PileSpacingY", PileSpacingY, inTab & inStream.Tab)
            Call .WriteValueLine("PileLengthAboveSoil", PileLengthAboveSoil, inTab & inStream.Tab)
            Call .WriteValueLine("SoilCover", SoilCover, inTab & inStream.Tab)
            ' Spring and Layers lines are written only when there is something to write. On load,
            ' a missing Spring line leaves Spring as it was, and a missing Layers line keeps the
            ' layers that UpdateSoilData generates.
            If Spring IsNot Nothing Then Call .WriteValueLine("Spring", Spring.AsString, inTab & inStream.Tab)
            If SoilData IsNot Nothing AndAlso SoilData.Layers IsNot Nothing Then Call .WriteValueLine("Layers", SoilData.LayersText(), inTab & inStream.Tab)
            Call .WriteNodeEnd(inTag, inTab)
        End With
    End Sub

    ''' <summary>
    ''' Reads value lines until the line whose tag equals inEndTag. Tags may arrive in any order,
    ''' and unknown tags are skipped. The foundation is rebuilt only once that end tag is reached.
    ''' </summary>
    Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
        If inStream Is Nothing Then Throw New cException(cException.eType.XMLStreamNoObject)


        Dim mVersion As Integer = 0
        Dim SoilLayers As List(Of cSoilKVal) = Nothing
        Call inStream.ReadNextLine()
        ' The version is taken only from the very first line. If that line is not "ClassVersion",
        ' mVersion stays 0 and the next check rejects the stream.
        If inStream.TagText = "ClassVersion" Then mVersion = inStream.ValInteger

        If mVersion <= 0 OrElse mVersion > 1 Then Throw New cException(cException.eType.XMLStreamLoadError)
        If mVersion <= 1 Then


            Do While Not inStream.EOF
                Call inStream.ReadNextLine()

                Select Case inStream.TagText
                    Case "Name"
                        Name = inStream.ValString
                    Case "PileDiameter"
                        PileDiameter = inStream.ValDouble
                    Case "PileLength"
                        PileLength = inStream.ValDouble
                    Case "PileBaseDiameter"
                        PileBaseDiameter = inStream.ValDouble
                    Case "PileBaseLength"
                        PileBaseLength = inStream.ValDouble
                    Case "WallThickness"
                        PileWallThickness = inStream.ValDouble
                    Case "IsHollow"
                        ShaftIsHollow = inStream.ValBoolean
                    Case "AverageKs"
                        AverageKs = inStream.ValDouble
                    Case "NKZones"
                        NKZones = inStream.ValInteger
                    Case "ShearFactor"
                        ShearSpringFactor = inStream.ValDouble
                    Case "PileMaterialGUID"
                        PileMaterialGUID = inStream.ValString
                    Case "NPilesX"
                        NPilesX = inStream.ValInteger
                    Case "NPilesY"
                        NPilesY = inStream.ValInteger
                    Case "PileSpacingX"
                        PileSpacingX = inStream.ValDouble
                    Case "PileSpacingY"
                        PileSpacingY = inStream.ValDouble
                    Case "PileLengthAboveSoil"
                        PileLengthAboveSoil = inStream.ValDouble
                    Case "SoilCover"
                        SoilCover = inStream.ValDouble
                    Case "Spring"
                        ' A fresh FoundationSpring is created and filled from the text that
                        ' AsString produced when saving.
                        Spring = New FoundationSpring
                        Call Spring.UpdateFrom(inStream.ValString)
                    ' The parsed layers are held in a local and applied only at the end tag.
                    ' UpdateSoilData runs there first and would otherwise overwrite them.
                    Case "Layers" : SoilLayers = cSoilDataForK.LayersFrom(inStream.ValString)
                    ' Soil data is rebuilt from AverageKs and NKZones, and the saved layers, if
                    ' any, replace its layers, before the foundation is built, because the pier
                    ' takes SoilData as an argument. If the stream hits EOF before the end tag,
                    ' neither step runs.
                    Case inEndTag
                        Call UpdateSoilData()
                        If SoilLayers IsNot Nothing Then SoilData.Layers = SoilLayers
                        Call CreateMainObjectsFromProperties()
                        Exit Sub

                    Case Else
                End Select
            Loop

        Else
            Throw New cException(cException.eType.XMLStreamLoadError)
        End If
    End Sub

    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function

    ''' <summary>
    ''' Property-grid adapter for a Shaft. Every property reads and writes the Parent's fields
    ''' directly, and PropertyNameSorter fixes the display order.
    ''' </summary>
    <TypeConverterAttribute(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject

#Region "Categories"

        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryPile As String = "Shaft\3"
        Protected Const CategorySoilProperties As String = "Soil Properties\2"

#End Region
        Public Parent As Shaft

        ''' <summary>
        ''' Builds a one-view graphic model that shows the shaft bitmap. Four transparent lines
        ''' frame it, running from -Width/2 to +Width/2 and from -Height/2 to +Height/2 around the
        ''' origin, with the sizes taken from the image's pixel size.
        ''' </summary>
        Friend Overrides Function GetGrapicModel(ByVal UseLargeImage As Boolean) As Gr2D.cGraphicModel
            Dim mGrModel As New Gr2D.cGraphicModel
            Dim mSymbName As String = "Shaft"
            Dim mSymGroup As Gr2D.cGrEntImage
            If UseLargeImage Then
                mSymGroup = New Gr2D.cGrEntImage(My.Resources._4_Shaft_XL, mSymbName)
            Else
                mSymGroup = New Gr2D.cGrEntImage(My.Resources._4_Shaft_L, mSymbName)
            End If

            mSymGroup.Width = mSymGroup.Image.Size.Width
            mSymGroup.Height = mSymGroup.Image.Size.Height

            Dim mDrawProp As New Gr2D.sDrawProperties(System.Drawing.Color.Transparent)

            Dim mView2D As New Gr2D.sView2D(mSymbName)
            mView2D.Caption.Visible = False

            Dim mLine As New Gr2D.cLine2D(-mSymGroup.Width / 2, -mSymGroup.Height / 2, -mSymGroup.Width / 2, +mSymGroup.Height / 2)
            mLine.DrawProperties = mDrawProp
            mView2D.Lines.Add(mLine)

            mLine = New Gr2D.cLine2D(-mSymGroup.Width / 2, +mSymGroup.Height / 2, +mSymGroup.Width / 2, +mSymGroup.Height / 2)
            mLine.DrawProperties = mDrawProp
            mView2D.Lines.Add(mLine)

            mLine = New Gr2D.cLine2D(+mSymGroup.Width / 2, +mSymGroup.Height / 2, +mSymGroup.Width / 2, -mSymGroup.Height / 2)
            mLine.DrawProperties = mDrawProp
            mView2D.Lines.Add(mLine)

            mLine = New Gr2D.cLine2D(+mSymGroup.Width / 2, -mSymGroup.Height / 2, -mSymGroup.Width / 2, -mSymGroup.Height / 2)
            mLine.DrawProperties = mDrawProp
            mView2D.Lines.Add(mLine)


            Dim mGrview2D As New Gr2D.cGrView2D(" ", "SI", 1.0, 0.18, 0.18, 0.01)
            mGrview2D.IsCurrent = True
            mGrview2D.DrawnEntities.Add(mSymGroup, "")
            mGrview2D.View2D = mView2D
            mGrview2D.View2D.UpdateEntitiesList()
            mGrview2D.ComputeBounds()
            mGrModel.GrObjects.Add(mGrview2D, "")
            Return mGrModel
        End Function

        Friend Overrides Function GetGrapicImage(ByVal UseLargeImage As Boolean) As System.Drawing.Bitmap
            If UseLargeImage Then
                Return My.Resources._4_Shaft_XL
            Else
                Return My.Resources._4_Shaft_L
            End If
        End Function


        ''' <summary>
        ''' Draws a fixed 3 by 2 example grid instead of using the Parent's values. All sizes are
        ''' scaled by 0.25, which gives spacing 0.5, plan width 1.5, plan height 1.0, base diameter
        ''' 0.15, length 1.5 and slab 0.25. The plan is drawn on the left and the elevation on the
        ''' right.
        ''' </summary>
        Private Function DrawnGrapicModel() As Gr2D.cGraphicModel

            Dim mGrModel As New Gr2D.cGraphicModel

            Dim mScale As Double = 0.25


            Dim mWall As Double = 1.0 * mScale
            Dim mBaseDia As Double = 0.6 * mScale
            Dim mLength As Double = 6.0 * mScale
            Dim mSpacingX As Double = 2.0 * mScale
            Dim mSpacingY As Double = 2.0 * mScale
            Dim mNX As Integer = 3
            Dim mNY As Integer = 2

            Dim mWidth As Double = mNX * mSpacingX
            Dim mHeight As Double = mNY * mSpacingY


            Dim mDimOffset As Double = 0.3

            Dim mGrObjects As New Gr2D.cGraphicObjects
            Dim mGrEntRect As New Gr2D.cGrEntRectangle(0, 0, mWidth, mHeight)

            Call mGrObjects.Add(mGrEntRect, "")


            ' Offsets that centre the circles on the origin. For example, mStartX = (3-1)*0.5/2 =
            ' 0.5, so the circle columns sit at x = -0.5, 0 and 0.5. mStartY = 0.25, so the rows
            ' sit at y = -0.25 and 0.25.
            Dim mStartX As Double = (mNX - 1) * mSpacingX / 2.0
            Dim mStartY As Double = (mNY - 1) * mSpacingY / 2.0

            For mIX As Integer = 1 To mNX
                Dim mX As Double = (mIX - 1) * mSpacingX
                For mIY As Integer = 1 To mNY
                    Dim mY As Double = (mIY - 1) * mSpacingY
                    Dim mGrCircleInRect As New Gr2D.cGrEntCircleInRect(mX - mStartX, mY - mStartY, mBaseDia)
                    Call mGrObjects.Add(mGrCircleInRect, "")
                Next
            Next

            ' Shifts the whole plan left by half its width, here 0.75. Each dimension line below
            ' is moved by the same amount so it stays attached to the plan.
            Call mGrObjects.Move(-mWidth / 2.0, 0, 0)

            Dim mDimLine2D As New Gr2D.cDimLine2D("Lx", New Gr2D.sPoint2D(-mWidth / 2.0, +mHeight / 2.0),
                                                 New Gr2D.sPoint2D(+mWidth / 2.0, +mHeight / 2.0), New Gr2D.sPoint2D(0, +mHeight / 2.0 + mDimOffset))
            Call mDimLine2D.Move(-mWidth / 2.0, 0)

            Call mGrObjects.Add(New Gr2D.cGrEntDimLine(mDimLine2D), "")

            mDimLine2D = New Gr2D.cDimLine2D("Ly", New Gr2D.sPoint2D(-mWidth / 2.0, -mHeight / 2.0),
                                                 New Gr2D.sPoint2D(-mWidth / 2.0, +mHeight / 2.0), New Gr2D.sPoint2D(-mWidth / 2.0 - mDimOffset, 0))
            Call mDimLine2D.Move(-mWidth / 2.0, 0)

            Call mGrObjects.Add(New Gr2D.cGrEntDimLine(mDimLine2D), "")

            ' Sx spans from x = (-1.5+0.5)/2 = -0.5 to (-1.5+1.5)/2 = 0, which is the gap between
            ' the first two circle columns. Sy spans the two rows at the right column, x = 0.5.
            mDimLine2D = New Gr2D.cDimLine2D("Sx", New Gr2D.sPoint2D((-mWidth + mSpacingX) / 2.0, (mSpacingY - mHeight) / 2.0),
                                                 New Gr2D.sPoint2D((-mWidth + 3 * mSpacingX) / 2.0, (mSpacingY - mHeight) / 2.0), New Gr2D.sPoint2D(0, -mHeight / 2.0 - mDimOffset))
            Call mDimLine2D.Move(-mWidth / 2.0, 0)

            Call mGrObjects.Add(New Gr2D.cGrEntDimLine(mDimLine2D), "")

            mDimLine2D = New Gr2D.cDimLine2D("Sy", New Gr2D.sPoint2D((mWidth - mSpacingX) / 2.0, (-mHeight + 3 * mSpacingY) / 2.0),
                                                 New Gr2D.sPoint2D((mWidth - mSpacingX) / 2.0, (mSpacingY - mHeight) / 2.0), New Gr2D.sPoint2D(+mWidth / 2.0 + mDimOffset, 0))
            Call mDimLine2D.Move(-mWidth / 2.0, 0)

            Call mGrObjects.Add(New Gr2D.cGrEntDimLine(mDimLine2D), "")

            mDimLine2D = New Gr2D.cDimLine2D("D", New Gr2D.sPoint2D((-mWidth + 3 * mSpacingX) / 2.0 - mBaseDia / 2.0, (mHeight - mSpacingY - mBaseDia) / 2.0),
                                                 New Gr2D.sPoint2D((-mWidth + 3 * mSpacingX) / 2.0 + mBaseDia / 2.0, (mHeight - mSpacingY - mBaseDia) / 2.0), New Gr2D.sPoint2D(0, (mHeight - mSpacingY) / 2.0 + mBaseDia / 2.0 + mDimOffset))
            Call mDimLine2D.Move(-mWidth / 2.0, 0)

            Call mGrObjects.Add(New Gr2D.cGrEntDimLine(mDimLine2D), "")

            Call mGrModel.GrObjects.AddRange(mGrObjects)

            'Draw Elevation
            Dim mGrObjecsUp As New Gr2D.cGraphicObjects
            ' The elevation shows the slab as a rectangle of width mWidth and height mWall, with
            ' one pile rectangle hanging below it for each column.
            Dim mGrEntRectUp As New Gr2D.cGrEntRectangle(0, 0, mWidth, mWall)

            Call mGrObjecsUp.Add(mGrEntRectUp, "")
            For mIX As Integer = 1 To mNX
                Dim mX As Double = (mIX - 1) * mSpacingX
                Dim mGrEntUpRect As New Gr2D.cGrEntRectangle(0, 0, mBaseDia, mLength)
                ' The x offset, (mIX-1)*0.5 + 0.25 - 0.75, gives -0.5, 0 and 0.5, matching the
                ' plan columns. The y offset of -(0.75+0.125) moves each pile down by half its
                ' length plus half the slab.
                Call mGrEntUpRect.Move(mX + mSpacingX / 2.0 - mWidth / 2.0, -(mLength / 2.0 + mWall / 2.0), 0)
                Call mGrObjecsUp.Add(mGrEntUpRect, "")
            Next

            ' Moves the elevation right by mWidth (1.5), so it sits beside the plan, which was
            ' moved left by 0.75.
            Call mGrObjecsUp.Move(mWidth, 0, 0)

            mDimLine2D = New Gr2D.cDimLine2D("Lx", New Gr2D.sPoint2D(-mWidth / 2.0, +mWall / 2.0),
                                                 New Gr2D.sPoint2D(+mWidth / 2.0, +mWall / 2.0), New Gr2D.sPoint2D(0, +mWall / 2.0 + mDimOffset))
            Call mDimLine2D.Move(mWidth, 0)
            Call mGrObjecsUp.Add(New Gr2D.cGrEntDimLine(mDimLine2D), "")

            mDimLine2D = New Gr2D.cDimLine2D("T", New Gr2D.sPoint2D(+mWidth / 2.0, +mWall / 2.0),
                                                 New Gr2D.sPoint2D(+mWidth / 2.0, -mWall / 2.0), New Gr2D.sPoint2D(+mWidth / 2.0 + mDimOffset, 0))
            Call mDimLine2D.Move(mWidth, 0)
            Call mGrObjecsUp.Add(New Gr2D.cGrEntDimLine(mDimLine2D), "")

            mDimLine2D = New Gr2D.cDimLine2D("H1", New Gr2D.sPoint2D(+mWidth / 2.0, -mWall / 2.0),
                                                 New Gr2D.sPoint2D(+mWidth / 2.0, -mWall / 2.0 - mLength), New Gr2D.sPoint2D(+mWidth / 2.0 + mDimOffset, 0))
            Call mDimLine2D.Move(mWidth, 0)
            Call mGrObjecsUp.Add(New Gr2D.cGrEntDimLine(mDimLine2D), "")


            Call mGrModel.GrObjects.AddRange(mGrObjecsUp)
            Return mGrModel
        End Function

        ''' <summary>
        ''' Browsability of WallThickness is set here, so that a solid shaft opens without that row
        ''' visible.
        ''' </summary>
        Public Sub New(ByVal inObj As Shaft, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            Call UpdateBrowsableProperties()
        End Sub

#Region "Properties"

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryGeneral), _
        cDisplayNameAttribute("Name"), _
        cDescriptionAttribute("Name of shaft foundation.")> _
        Public Overrides Property Name() As String
            Get
                Return Parent.Name
            End Get
            Set(ByVal Value As String)
                Parent.Name = Value
            End Set
        End Property
        ''' <summary>
        ''' ShouldSerialize returning False tells the property grid not to treat the value as
        ''' changed from a default. The same pattern is repeated for each property below.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryPile), _
        cDisplayNameAttribute("Material"), _
        cDescriptionAttribute("The material used for the shaft."), _
        Editor(GetType(cComboBoxEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cComboBoxConverter)), _
        cUnitAttribute(cDisplayUnit.eType.MaterialName)> _
        Public Property PileMat() As String
            Get
                ' The parent stores a material GUID. The grid shows and accepts the material name,
                ' and MaterialsHandler translates between the two.
                Return MaterialsHandler.GetMaterialName(Parent.PileMaterialGUID)
            End Get
            Set(ByVal Value As String)
                MaterialsHandler.SetMaterial(Parent.PileMaterialGUID, Value)
            End Set
        End Property
        Private Function ShouldSerializePileMat() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryPile), _
        cDisplayNameAttribute("Diameter, D"), _
        cDescriptionAttribute("Diameter of the shaft."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property PileDia() As Double
            Get
                Return Parent.PileDiameter
            End Get
            Set(ByVal value As Double)
                ' When the shaft is hollow, the diameter cannot drop below WallThickness/0.49. For
                ' example, a wall of 0.6 forces a diameter of at least about 1.224, which keeps
                ' the wall at or under 0.49 of the diameter. A solid shaft skips this limit.
                If ShaftHollow AndAlso value < WallThickness / 0.49 Then value = WallThickness / 0.49
                Parent.PileDiameter = value
            End Set
        End Property
        Private Function ShouldSerializePileDia() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryPile), _
        cDisplayNameAttribute("Shaft is Hollow"), _
        cDescriptionAttribute("Select True if shaft is hollow, False if solid."), _
        cUnitAttribute(cDisplayUnit.eType.YesNo)> _
        Public Property ShaftHollow() As Boolean
            Get
                Return Parent.ShaftIsHollow
            End Get
            Set(value As Boolean)
                ' Shows or hides the WallThickness row to match the new value. The stored
                ' thickness is kept, so it comes back if the shaft is made hollow again.
                Parent.ShaftIsHollow = value
                If value Then
                    SetBrowsable("WallThickness", True)
                Else
                    SetBrowsable("WallThickness", False)
                End If
            End Set
        End Property
        Private Function ShouldSerializeShaftHollow() As Boolean
            Return False
        End Function


        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryPile), _
        cDisplayNameAttribute("Wall Thickness, T"), _
        cDescriptionAttribute("Thickness of shaft wall. Must be smaller than half the pile diameter."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property WallThickness() As Double
            Get
                Return Parent.PileWallThickness
            End Get
            Set(ByVal value As Double)
                ' Caps the thickness at 0.49 of the current diameter whether or not the shaft is
                ' hollow. For example, a diameter of 3 allows at most 1.47. This pairs with the
                ' check in PileDia, so the ratio holds whichever value is edited last.
                If value > PileDia * 0.49 Then value = PileDia * 0.49
                Parent.PileWallThickness = value
            End Set
        End Property
        Private Function ShouldSerializeWallThickness() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryPile), _
        cDisplayNameAttribute("Length, H"), _
        cDescriptionAttribute("Total length, from insertion point to tip of shaft."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property PileLength() As Double
            Get
                Return Parent.PileLength
            End Get
            Set(ByVal value As Double)
                Parent.PileLength = value
            End Set
        End Property
        Private Function ShouldSerializePileLength() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryPile), _
        cDisplayNameAttribute("Base Diameter, Db"), _
        cDescriptionAttribute("Diameter of the base of shaft."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property PileBaseDia() As Double
            Get
                Return Parent.PileBaseDiameter
            End Get
            Set(ByVal value As Double)
                Parent.PileBaseDiameter = value
            End Set
        End Property
        Private Function ShouldSerializePileBaseDia() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryPile), _
        cDisplayNameAttribute("Base Length, Hb"), _
        cDescriptionAttribute("Height of the base of shaft."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property PileBaseLength() As Double
            Get
                Return Parent.PileBaseLength
            End Get
            Set(ByVal value As Double)
                Parent.PileBaseLength = value
            End Set
        End Property
        Private Function ShouldSerializePileBaseLength() As Boolean
            Return False
        End Function


        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategoryPile), _
        cDisplayNameAttribute("End Spring"), _
        cDescriptionAttribute("Values of springs at the shaft end to represent lateral and vertical subgrade modulus of soil."), _
        Editor(GetType(FoundationSpringEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(System.ComponentModel.TypeConverter))> _
        Public Property Spring() As FoundationSpring
            Get
                Return Parent.Spring
            End Get
            Set(ByVal Value As FoundationSpring)
                Parent.Spring = Value
            End Set
        End Property
        Private Function ShouldSerializeSpring() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategorySoilProperties), _
         cDisplayNameAttribute("Soil Cover, Sc"), _
         cDescriptionAttribute("The distance above the insertion point where soil layers start."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
         TypeConverter(GetType(cGlobalConverter))> _
        Public Property SoilCover() As Double
            Get
                Return Parent.SoilCover
            End Get
            Set(ByVal Value As Double)
                Parent.SoilCover = Value
            End Set
        End Property
        Private Function ShouldSerializeSoilCover() As Boolean
            Return False
        End Function


        <Browsable(True), [ReadOnly](False), cCategoryAttribute(cTabProperties.CategorySoilProperties), _
         cDisplayNameAttribute("Layer Properties"), _
         cDescriptionAttribute("Values of lateral modulus of subgrade reaction in soil layers."), _
         Editor(GetType(cSoilDataForKEditor), GetType(System.Drawing.Design.UITypeEditor)), _
         TypeConverter(GetType(System.ComponentModel.TypeConverter))> _
        Public Property SoilData() As cSoilDataForK
            Get
                Return Parent.SoilData
            End Get
            Set(ByVal Value As cSoilDataForK)
                Parent.SoilData = Value
            End Set
        End Property
        Private Function ShouldSerializeSoilData() As Boolean
            Return False
        End Function


#End Region


        ''' <summary>
        ''' Runs the base rules first, then applies the hollow-shaft rule, so WallThickness is
        ''' visible only for a hollow shaft.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            Call MyBase.UpdateBrowsableProperties()
            If Parent.ShaftIsHollow Then
                SetBrowsable("WallThickness", True)
            Else
                SetBrowsable("WallThickness", False)
            End If
        End Sub

        Public Overrides Function ConvertTo(ByVal PropertyName As String, _
        ByVal PropertyValue As Object, ByVal ConvertUnits As Boolean, _
        ByVal ShowFormatted As Boolean, _
        Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit) As Object

            ' Only PileMat is converted, with a case-insensitive name comparison. Every other
            ' property value is returned unchanged.
            If StrComp("PileMat", PropertyName, CompareMethod.Text) = 0 Then
                Return MaterialsHandler.ConvertTo(PropertyValue)
            Else
                Return PropertyValue
            End If
        End Function

        Public Overrides Function ConvertFrom(ByVal PropertyName As String, ByVal Value As Object, ByVal ConvertUnits As Boolean, Optional ByVal MyUnitsType As _
cDisplayUnit.eType = cDisplayUnit.eType.NoUnit, _
Optional ByVal MyEnumType As System.Type = Nothing) As Object
            ' This mirrors ConvertTo: only PileMat goes through MaterialsHandler on the way back
            ' in.
            If StrComp("PileMat", PropertyName, CompareMethod.Text) = 0 Then
                Return MaterialsHandler.ConvertFrom(Value)
            Else
                Return Value
            End If

        End Function
        ''' <summary>
        ''' Fills the combo list only for PileMat. For any other name, DescriptionList is left as
        ''' passed in.
        ''' </summary>
        Public Overrides Sub GetDescriptionList(ByVal PropertyName As String, ByRef DescriptionList() As String, Optional ByRef SortType As cComboBoxEditor.eSortType = cComboBoxEditor.eSortType.None)
            If StrComp("PileMat", PropertyName, CompareMethod.Text) = 0 Then
                Call MaterialsHandler.GetDescriptionList(DescriptionList)
            End If
        End Sub
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' Ties the display-name attribute to cTabProperties, so names are resolved for this
            ''' class.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                ' Gives the row order in the grid. The names come from lambdas, so they follow any
                ' rename of the properties.
                MyBase.SortOrder = New String() { _
                    GetPropertyName(Function(obj As cTabProperties) obj.Name), _
                    GetPropertyName(Function(obj As cTabProperties) obj.PileMat), _
                    GetPropertyName(Function(obj As cTabProperties) obj.PileDia), _
                    GetPropertyName(Function(obj As cTabProperties) obj.ShaftHollow), _
                    GetPropertyName(Function(obj As cTabProperties) obj.WallThickness), _
                    GetPropertyName(Function(obj As cTabProperties) obj.PileLength), _
                    GetPropertyName(Function(obj As cTabProperties) obj.PileBaseDia), _
                    GetPropertyName(Function(obj As cTabProperties) obj.PileBaseLength), _
                    GetPropertyName(Function(obj As cTabProperties) obj.Spring), _
                    GetPropertyName(Function(obj As cTabProperties) obj.SoilCover), _
                    GetPropertyName(Function(obj As cTabProperties) obj.SoilData)}
            End Sub
        End Class

    End Class

#Region "Constructor"

    Public Sub New()
        Call Me.New(True)
    End Sub

    ''' <summary>
    ''' The base constructor is called with False, and Initialize runs only when DoInitialize is
    ''' True. Passing False leaves the fields at their type defaults until something else fills
    ''' them.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Call MyBase.Initialize()
        End If
    End Sub


    ''' <summary>
    ''' Builds a copy by calling InitializeMeFrom directly, without calling Initialize first.
    ''' </summary>
    Public Sub New(ByVal value As Shaft)
        MyBase.New(False)
        Call Me.InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' A Shaft source copies every field, clones SoilData and Spring, and rebuilds the foundation.
    ''' Nothing, or a source of any other type, falls through to the defaults block instead.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)

        MyBase.InitializeMeFrom(inValue)
        Dim mIsDefault As Boolean = True

        If Not inValue Is Nothing Then

            Dim mValue As Shaft = TryCast(inValue, Shaft)
            If Not mValue Is Nothing Then 'Initialize from Object of Same Type

                mIsDefault = False

                PileMaterialGUID = mValue.PileMaterialGUID
                PileDiameter = mValue.PileDiameter
                PileLength = mValue.PileLength
                PileBaseDiameter = mValue.PileBaseDiameter
                PileBaseLength = mValue.PileBaseLength
                NPilesX = mValue.NPilesX
                NPilesY = mValue.NPilesY
                PileSpacingX = mValue.PileSpacingX
                PileSpacingY = mValue.PileSpacingY
                PileLengthAboveSoil = mValue.PileLengthAboveSoil
                PileWallThickness = mValue.PileWallThickness
                ShaftIsHollow = mValue.ShaftIsHollow
                SoilCover = mValue.SoilCover
                AverageKs = mValue.AverageKs
                NKZones = mValue.NKZones
                PileTipVertStiff = mValue.PileTipVertStiff
                ShearFactor = mValue.ShearFactor
                ShearSpringFactor = mValue.ShearSpringFactor

                ' A null SoilData or Spring on the source leaves this object's own value
                ' unchanged.
                If Not mValue.SoilData Is Nothing Then SoilData = mValue.SoilData.Clone
                If Not mValue.Spring Is Nothing Then Spring = mValue.Spring.Clone
                Call CreateMainObjectsFromProperties() 'Create Main Object.

            End If
        End If

        ' Counts, spacing and NKZones must be set before InitializeDefaultValues, because
        ' UpdateSoilData in there divides by NKZones.
        If mIsDefault Then
            Me.Name = "Pile Shaft"
            Me.PierFrameType = Templates.Shaft
            NPilesX = 1
            NPilesY = 1
            PileSpacingX = 1
            PileSpacingY = 1

            NKZones = 5
            PileTipVertStiff = 0
            ShearFactor = 0.1
            Spring = New FoundationSpring(-1, -1, -1, -1, 0, 0)
            Me.PileMaterialGUID = ""
            Me.ShaftIsHollow = True

            Call InitializeDefaultValues()
        End If

    End Sub

    ''' <summary>
    ''' Chooses defaults by the database length unit. For a unit outside the five listed, neither
    ''' branch runs, so the dimensions keep their current values and no foundation is built here.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.ft, ZENLELIX.NAUtil.Common.eLengthUnitType.[in]
                Call InitializeDefaultValuesInUS()
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.cm, ZENLELIX.NAUtil.Common.eLengthUnitType.mm, ZENLELIX.NAUtil.Common.eLengthUnitType.m
                Call InitializeDefaultValuesInSI()
        End Select
    End Sub

    Private Sub InitializeDefaultValuesInUS()
        Dim mLF As Double = xApp.GetLengthFactor()
        Dim mFF As Double = xApp.GetForceFactor()

        ' Base values are multiplied by the application length factor. The wall is 3*12 = 36 base
        ' units against a diameter of 120, a ratio of 0.3, which is within the 0.49 limit that the
        ' grid setters apply.
        PileDiameter = 120 * mLF
        PileLength = 500 * mLF
        PileBaseDiameter = 200 * mLF
        PileBaseLength = 50 * mLF
        PileLengthAboveSoil = 100 * mLF
        PileWallThickness = 3 * 12 * mLF
        SoilCover = 2 * 12 * mLF
        ' Scaled by force over length cubed. UpdateSoilData then gives zones of (500+24)/5 = 104.8
        ' base units, times mLF.
        AverageKs = 0.1 * mFF / mLF ^ 3

        UpdateSoilData()

        X0 = 0
        Y0 = 0
        Z0 = 0
        AngleAboutZ = 0

        ' Runs after UpdateSoilData, so the new pier receives the soil data just built.
        Call Me.CreateMainObjectsFromProperties()

    End Sub

    Private Sub InitializeDefaultValuesInSI()
        Dim mLF As Double = xApp.GetLengthFactor()
        Dim mFF As Double = xApp.GetForceFactor()

        ' 10/10 evaluates to 1, so this gives 3 base units. The wall of 0.6 is 0.2 of the
        ' diameter.
        PileDiameter = 10 / 10 * 3 * mLF
        PileLength = 10 / 10 * 12.5 * mLF
        PileBaseDiameter = 10 / 10 * 5 * mLF
        PileBaseLength = 1.5 * mLF
        PileLengthAboveSoil = 2.5 * mLF
        PileWallThickness = 0.6 * mLF
        SoilCover = 1.0 * mLF
        ' 3000*9 = 27000 base units, scaled by force over length cubed in the same way as the US
        ' default.
        AverageKs = 3000 * 9 * mFF / mLF ^ 3

        UpdateSoilData()

        X0 = 0
        Y0 = 0
        Z0 = 0
        AngleAboutZ = 0

        Call Me.CreateMainObjectsFromProperties()

    End Sub

    ''' <summary>
    ''' Reapplies only the unit-based dimensions, soil data and insertion point. Name, pile counts,
    ''' NKZones, Spring and material are left as they are.
    ''' </summary>
    Public Sub ResetToDefaults()
        Call InitializeDefaultValues()
    End Sub

    ''' <summary>
    ''' Copies through the Shaft copy constructor, so the clone gets its own SoilData and Spring
    ''' clones and a freshly built foundation.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New Shaft(Me)
    End Function

    ''' <summary>
    ''' Replaces the whole Foundation with a new group holding a single PileGroupShaft. Any pier
    ''' edited earlier is discarded.
    ''' </summary>
    Protected Overrides Sub CreateMainObjectsFromProperties()


        Foundation = New FoundationGroup

        Dim mPier As New PileGroupShaft("PileShaft1", "", 0, 0, 0, 1, Me.PileMaterialGUID, PileDiameter, PileLength, PileBaseDiameter, PileBaseLength, Me.ShaftIsHollow, _
                                        Me.PileWallThickness, NPilesX, NPilesY, PileSpacingX, PileSpacingY, Me.Spring, _
                                        Me.SoilCover, Me.AverageKs, Me.NKZones, Me.SoilData)

        Foundation.Add(mPier)

    End Sub

    ''' <summary>
    ''' Updates the existing pier in place, and only if Foundation holds a PileGroupShaft as its
    ''' first item. When Foundation is null, empty or holds something else, nothing changes, so
    ''' CreateMainObjectsFromProperties must have run first.
    ''' </summary>
    Public Overrides Sub UpdateMainObjectsFromProperties()
        If Not Foundation Is Nothing Then
            If Foundation.Count > 0 Then 'Just update main object
                Dim mPier As PileGroupShaft = TryCast(Foundation.Item(0), PileGroupShaft)
                If Not mPier Is Nothing Then 'Just update main object
                    Call mPier.Update("", 0, 0, 0, 1, Me.PileMaterialGUID, PileDiameter, PileLength, PileBaseDiameter, PileBaseLength, Me.ShaftIsHollow, _
                                      Me.PileWallThickness, NPilesX, NPilesY, PileSpacingX, PileSpacingY, Me.Spring, _
                           Me.SoilCover, Me.AverageKs, Me.NKZones, Me.SoilData, Me.ShearSpringFactor)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The layer count comes from NKZones. The 2 and the zone length are passed straight to
    ''' cSoilDataForK.
    ''' </summary>
    Protected Sub UpdateSoilData()
        ' Each zone is (PileLength + SoilCover) / NKZones long. With the metric defaults that
        ' is (12.5 + 1.0) / 5 = 2.7 per zone. NKZones must be above zero, because zero gives
        ' an infinite zone length. Any layer data already held in SoilData is replaced.
        SoilData = New cSoilDataForK(2, NKZones, (PileLength + SoilCover) / NKZones, AverageKs, ShearFactor)
    End Sub

    ''' <summary>
    ''' Copies the template values and rebuilds the foundation. Spring and SoilData are assigned
    ''' directly without the Clone calls used in InitializeMeFrom, and ShearFactor,
    ''' ShearSpringFactor and PileTipVertStiff are not carried over.
    ''' </summary>
    Public Overrides Sub FromBridgeFoundationProperty(ByVal obj As BridgeFoundationProperty)
        PileMaterialGUID = obj.PileMaterialGUID
        PileDiameter = obj.PileDiameter
        PileLength = obj.PileLength
        NPilesX = obj.NPilesX
        NPilesY = obj.NPilesY
        PileSpacingX = obj.PileSpacingX
        PileSpacingY = obj.PileSpacingY
        PileLengthAboveSoil = obj.PileLengthAboveSoil
        PileBaseDiameter = obj.PileBaseDiameter
        PileWallThickness = obj.PileWallThickness
        PileBaseLength = obj.PileBaseLength
        ShaftIsHollow = obj.ShaftIsHollow
        Spring = obj.Spring
        SoilCover = obj.SoilCover
        AverageKs = obj.AverageKs
        NKZones = obj.NKZones
        SoilData = obj.SoilData
        Call CreateMainObjectsFromProperties()

    End Sub


    ''' <summary>
    ''' The reverse of FromBridgeFoundationProperty. PierFrameType becomes TemplateType, and Spring
    ''' and SoilData are handed over as they are.
    ''' </summary>
    Public Overrides Function ToBridgeFoundationProperty() As BridgeFoundationProperty


        Return New BridgeFoundationProperty With {.TemplateType = Me.PierFrameType, _
                                                  .PileMaterialGUID = PileMaterialGUID, _
                                                  .PileDiameter = PileDiameter, _
                                                  .PileLength = PileLength, _
                                                  .NPilesX = NPilesX, _
                                                  .NPilesY = NPilesY, _
                                                  .PileSpacingX = PileSpacingX, _
                                                  .PileSpacingY = PileSpacingY, _
                                                  .PileLengthAboveSoil = PileLengthAboveSoil, _
                                                  .PileWallThickness = PileWallThickness, _
                                                  .PileBaseDiameter = PileBaseDiameter, _
                                                  .PileBaseLength = PileBaseLength, _
                                                  .ShaftIsHollow = ShaftIsHollow, _
                                                  .Spring = Spring, _
                                                  .SoilCover = SoilCover, _
                                                  .AverageKs = AverageKs, _
                                                  .NKZones = NKZones, _
                                                  .SoilData = SoilData}

    End Function


#End Region

End Class
