' Models a combined footing that carries a row of columns under a bridge pier frame. Its fields
' hold the column sizes and gaps, the footing's plan sizes, thickness, material and mesh size, and
' the soil cover and subgrade data, and two builders turn these into the inherited Columns and
' Foundation groups. Values come from unit defaults, cloning, the XML stream, a
' BridgeFoundationProperty or a list of column connection points. The copy, load, conversion,
' connection-point and unit-default routines all finish by calling
' CreateMainObjectsFromProperties, which derives FootingLx from the cantilevers plus the summed
' column gaps; the load does so only when it reaches its end tag. The nested cTabProperties class
' exposes selected fields to a property grid.
Imports System.ComponentModel
Imports ZENLELIX
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.ZenvoTia


Public Class CombinedFooting
    Inherits BridgePierFrame


#Region "Combined Footing Properties Declarations"

    ''' <summary>
    ''' Column height passed to every ColumnUniform. It is private, so in this class only the
    ''' defaults and the copy path set it.
    ''' </summary>
    Dim ColumnHeight As Double
    ''' <summary>
    ''' Target column count for UpdateMainObjectsFromProperties. CreateMainObjectsFromProperties
    ''' ignores it and builds one column per ColumnSpacing entry.
    ''' </summary>
    Public ColumnCount As Integer
    ''' <summary>
    ''' Gap from each column to the previous one. Entry 0 is 0 for the first column, and the sum of
    ''' all entries is the distance from the first column to the last. It must hold at least as many
    ''' entries as there are columns when UpdateMainObjectsFromProperties runs.
    ''' </summary>
    Public ColumnSpacing As List(Of Double)
    Public ColumnWidth, ColumnDepth As Double

    Public FootingMaterialGUID As String
    ''' <summary>
    ''' FootingLx is derived as left cantilever + right cantilever + summed spacing, and both
    ''' builders overwrite it, so a value set directly lasts only until the next build.
    ''' </summary>
    Public FootingLeftCantilever, FootingRightCantilever, FootingLx, FootingLy, FootingTh, MaximumMeshSize As Double

    ''' <summary>
    ''' Height above the insertion point where soil layers start, per its grid description. It also
    ''' adds to the soil zone depth in UpdateSoilData.
    ''' </summary>
    Dim SoilCover As Double

    ''' <summary>
    ''' AverageKs is the average vertical subgrade modulus, in force over length cubed.
    ''' UpdateSoilData uses it as the uniform value when it builds SoilData.
    ''' </summary>
    Public PileTipVertStiff, AverageKs As Double
    ''' <summary>
    ''' Number of soil zones. It divides the zone depth in UpdateSoilData, so it must be positive to
    ''' give a finite depth.
    ''' </summary>
    Public NKZones As Integer
    Public SoilData As cSoilDataForK
    ''' <summary>
    ''' Passed to cSoilDataForK by UpdateSoilData. The default path sets it to 0.1 before the unit
    ''' defaults build SoilData.
    ''' </summary>
    Public ShearFactor As Double
    Public Spring As FoundationSpring

    ''' <summary>
    ''' Signed distance, along the line from refPt, to the first connection point.
    ''' UpdateWithConnectionPoints sets it, and GetModelForSAP applies it as an X shift when
    ''' inGlobal is True.
    ''' </summary>
    Dim OffsetX As Double
    ''' <summary>
    ''' Column centres in the footing's local plane, with X along the footing length, Y zero, and X
    ''' measured from the first column. Both builders pass it to the Footing.
    ''' </summary>
    Dim ConnectionPoints As List(Of sPoint2D)

#End Region


#Region "Serialization Stuff"
    ''' <summary>
    ''' Writes the name, Ly, the cantilevers, thickness, Ks, zone count, material, mesh size, soil
    ''' cover, spring and soil layers. Columns and connection points are not written. Tag names must
    ''' match ExtractFromXMLStream; the cantilevers use FootingLeft and FootingRight, not the field
    ''' names.
    ''' </summary>
    Public Overrides Sub AddToXMLStream(ByVal inStream As BriviNor.Core.cXMLStream, ByVal inTag As String, ByVal inTab As String)

        If inStream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZenvoTia.cException.eType.ARGUMENT_IS_NOTHING)

        inStream.WriteNodeStart(inTag, inTab)


        With inStream
            ' ClassVersion has to be written first because ExtractFromXMLStream reads it from the
            ' very first line and accepts only 1.
            .WriteValueLine("ClassVersion", 1, inTab & inStream.Tab)
            .WriteValueLine("Name", Name, inTab & inStream.Tab)
            .WriteValueLine("FootingLy", Me.FootingLy, inTab & inStream.Tab)
            .WriteValueLine("FootingLeft", Me.FootingLeftCantilever, inTab & inStream.Tab)
            .WriteValueLine("FootingRight", Me.FootingRightCantilever, inTab & inStream.Tab)
            .WriteValueLine("FootingTh", Me.FootingTh, inTab & inStream.Tab)
            .WriteValueLine("AverageKs", Me.AverageKs, inTab & inStream.Tab)
            ' NKZones is written as a Double but read back with ValInteger.
            .WriteValueLine("NKZones", CDbl(Me.NKZones), inTab & inStream.Tab)
            .WriteValueLine("FootingMaterialGUID", Me.FootingMaterialGUID, inTab & inStream.Tab)
            .WriteValueLine("MaximumMeshSize", Me.MaximumMeshSize, inTab & inStream.Tab)
            .WriteValueLine("SoilCover", Me.SoilCover, inTab & inStream.Tab)
            ' Spring and Layers are optional tags. When they are absent, a load keeps the current
            ' Spring and the layers that UpdateSoilData generates.
            If Me.Spring IsNot Nothing Then .WriteValueLine("Spring", Me.Spring.AsString, inTab & inStream.Tab)
            If Me.SoilData IsNot Nothing AndAlso Me.SoilData.Layers IsNot Nothing Then .WriteValueLine("Layers", Me.SoilData.LayersText(), inTab & inStream.Tab)
        End With

        inStream.WriteNodeEnd(inTag, inTab)

    End Sub

    ''' <summary>
    ''' Reads one line at a time until inEndTag. Unknown tags are skipped, so tag order after
    ''' ClassVersion does not matter, and fields with no tag keep their current values. Columns and
    ''' connection points are never in the stream, so the rebuild uses this instance's existing
    ''' ColumnSpacing and ConnectionPoints, which must already be set.
    ''' </summary>
    Public Overrides Sub ExtractFromXMLStream(ByVal inStream As BriviNor.Core.cXMLStream, ByVal inEndTag As String)

        If inStream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZenvoTia.cException.eType.ARGUMENT_IS_NOTHING)

        Dim classVersion As Integer = 0
        Dim SoilLayers As List(Of cSoilKVal) = Nothing

        inStream.ReadNextLine()
        If inStream.TagText = "ClassVersion" Then
            classVersion = inStream.ValInteger
        End If

        ' A missing ClassVersion line leaves classVersion at 0, so this check also rejects streams
        ' that do not start with it.
        If classVersion <= 0 OrElse classVersion > 1 Then Throw New ZENLELIX.ZenvoTia.cException(ZenvoTia.cException.eType.XML_CLASS_VERSION_ERROR)

        If classVersion <= 1 Then
            ' If the stream ends before inEndTag, the loop exits without refreshing SoilData or
            ' rebuilding the columns and footing.
            Do Until inStream.EOF
                inStream.ReadNextLine()
                Select Case inStream.TagText
                    Case "Name"
                        Name = inStream.ValString
                    Case "FootingLy"
                        Me.FootingLy = inStream.ValDouble
                    Case "FootingLeft"
                        Me.FootingLeftCantilever = inStream.ValDouble
                    Case "FootingRight"
                        Me.FootingRightCantilever = inStream.ValDouble
                    Case "FootingTh"
                        Me.FootingTh = inStream.ValDouble
                    Case "AverageKs"
                        Me.AverageKs = inStream.ValDouble
                    Case "NKZones"
                        Me.NKZones = inStream.ValInteger
                    Case "FootingMaterialGUID"
                        Me.FootingMaterialGUID = inStream.ValString
                    Case "MaximumMeshSize"
                        Me.MaximumMeshSize = inStream.ValDouble
                    Case "SoilCover"
                        Me.SoilCover = inStream.ValDouble
                    Case "Spring"
                        ' A fresh FoundationSpring is filled from the text form that AsString
                        ' wrote.
                        Me.Spring = New FoundationSpring
                        Me.Spring.UpdateFrom(inStream.ValString)
                    ' Layers are held back until the end tag because UpdateSoilData, run there,
                    ' replaces SoilData wholesale.
                    Case "Layers" : SoilLayers = cSoilDataForK.LayersFrom(inStream.ValString)
                    Case inEndTag
                        ' Runs here so it sees the loaded thickness, soil cover, Ks and zone
                        ' count; the saved layers, if any, then replace its layers. ShearFactor is
                        ' not in the stream and keeps its current value.
                        Me.UpdateSoilData()
                        If SoilLayers IsNot Nothing Then Me.SoilData.Layers = SoilLayers
                        Me.CreateMainObjectsFromProperties()
                        Exit Sub
                End Select

            Loop
        Else
            Throw New cException(cException.eType.XML_CLASS_VERSION_ERROR)
        End If

    End Sub
#End Region

#Region "PropertyObject"

    ''' <summary>
    ''' Gives the property grid a cTabProperties wrapper bound to this footing.
    ''' </summary>
    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New CombinedFooting.cTabProperties(Me, "Properties")
    End Function

    <TypeConverter(GetType(CombinedFooting.cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryFooting As String = "Footing\4"
        Protected Const CategorySoilProperties As String = "Soil Properties\3"

        '============================================================================

        Friend Overrides Function GetGrapicModel(ByVal UseLargeImage As Boolean) As cGraphicModel
            ' Builds a one-view model that shows the template picture at the bitmap's pixel size,
            ' centred on the origin.
            GetGrapicModel = New cGraphicModel

            Dim ImageCaption As String = "Combined Footing"

            Dim MyImage As cGrEntImage

            If UseLargeImage Then
                MyImage = New cGrEntImage(My.Resources._1_Combined_Footing_XL, ImageCaption)
            Else
                MyImage = New cGrEntImage(My.Resources._1_Combined_Footing_L, ImageCaption)
            End If


            MyImage.Width = MyImage.Image.Size.Width
            MyImage.Height = MyImage.Image.Size.Height


            Dim LineDrawProps As New sDrawProperties(System.Drawing.Color.Transparent)
            Dim MyView2D As New sView2D(ImageCaption)

            MyView2D.Caption.Visible = False
            Dim MyLine As cLine2D
            ' Four transparent lines trace the picture's border, so ComputeBounds measures the
            ' full image without drawing a visible frame. For example, a 200 by 100 image gives
            ' corners at (±100, ±50).
            MyLine = New cLine2D(-MyImage.Width / 2.0, -MyImage.Height / 2.0, -MyImage.Width / 2.0, MyImage.Height / 2.0)
            MyLine.DrawProperties = LineDrawProps
            MyView2D.Lines.Add(MyLine)
            MyLine = New cLine2D(-MyImage.Width / 2.0, MyImage.Height / 2.0, MyImage.Width / 2.0, MyImage.Height / 2.0)
            MyLine.DrawProperties = LineDrawProps
            MyView2D.Lines.Add(MyLine)
            MyLine = New cLine2D(MyImage.Width / 2.0, MyImage.Height / 2.0, MyImage.Width / 2.0, -MyImage.Height / 2.0)
            MyLine.DrawProperties = LineDrawProps
            MyView2D.Lines.Add(MyLine)
            MyLine = New cLine2D(MyImage.Width / 2.0, -MyImage.Height / 2.0, -MyImage.Width / 2.0, -MyImage.Height / 2.0)
            MyLine.DrawProperties = LineDrawProps
            MyView2D.Lines.Add(MyLine)

            Dim MyGrView As New cGrView2D(" ", "SI", 1, 0.18, 0.18, 0.01)

            MyGrView.IsCurrent = True


            MyGrView.DrawnEntities.Add(MyImage, "")

            MyGrView.View2D = MyView2D
            MyGrView.View2D.UpdateEntitiesList()

            MyGrView.ComputeBounds()

            GetGrapicModel.GrObjects.Add(MyGrView, "")
        End Function

        ''' <summary>
        ''' Returns the stored bitmap itself, with no view or graphic model around it.
        ''' </summary>
        Friend Overrides Function GetGrapicImage(ByVal UseLargeImage As Boolean) As System.Drawing.Bitmap

            If UseLargeImage Then
                GetGrapicImage = My.Resources._1_Combined_Footing_XL
            Else
                GetGrapicImage = My.Resources._1_Combined_Footing_L
            End If

        End Function

        ''' <summary>
        ''' Draws a schematic of three columns on a footing, with dimension lines labelled like the
        ''' grid properties, from fixed sizes rather than the parent's values. With Fct 0.25, Cant
        ''' is 0.75 and ColSpacing is 1.5, so Lx = 2 × 0.75 + 1.5 × 2 = 4.5 and Ly = 1.5.
        ''' </summary>
        Private Function DrawnGrapicModel() As cGraphicModel

            DrawnGrapicModel = New cGraphicModel

            Dim Fct As Double = 0.25

            Dim ColWidth As Double = 2.0 * Fct
            Dim ColDepth As Double = 2.0 * Fct
            Dim ColSpacing As Double = 6.0 * Fct
            Dim ColCount As Integer = 3

            Dim Cant As Double = 3.0 * Fct
            Dim Lx As Double = Cant * 2.0 + ColSpacing * (ColCount - 1)
            Dim Ly As Double = 6.0 * Fct

            Dim DimOff As Double = 0.3

            Dim MyDim As cDimLine2D

            Dim MyGrObjs As New cGraphicObjects

            Dim MyFooting, MyFootingOutline As cGrEntRectangle

            'columns

            For I As Integer = 0 To ColCount - 1
                ' Centres the row on the origin. For three columns at spacing 1.5 the X values are
                ' -1.5, 0 and 1.5.
                Dim ColX As Double = I * ColSpacing - 0.5 * ColSpacing * (ColCount - 1)
                Dim MyCol As cGrEntRectangle = New cGrEntRectangle(ColX, 0, ColWidth, ColDepth)
                MyGrObjs.Add(MyCol, "")
            Next

            MyFooting = New cGrEntRectangle(0, 0, Lx, Ly)
            MyGrObjs.Add(MyFooting, "")

            'dimensions

            'Wx - column width
            MyDim = New cDimLine2D("Wx", New sPoint2D(-ColWidth / 2.0, ColDepth / 2.0), New sPoint2D(ColWidth / 2.0, ColDepth / 2.0), New sPoint2D(0, ColWidth / 2.0 + DimOff))
            MyGrObjs.Add(New cGrEntDimLine(MyDim), "")

            'Hy - column height
            MyDim = New cDimLine2D("Hy", New sPoint2D(-ColWidth / 2.0, -ColDepth / 2.0), New sPoint2D(-ColWidth / 2.0, ColDepth / 2.0), New sPoint2D(-ColWidth / 2.0 - DimOff, 0))
            MyGrObjs.Add(New cGrEntDimLine(MyDim), "")

            'footing
            MyFootingOutline = New cGrEntRectangle(0, 0, Lx, Ly)
            MyGrObjs.Add(MyFootingOutline, "")

            'Lx
            MyDim = New cDimLine2D("Lx", New sPoint2D(-Lx / 2.0, Ly / 2.0), New sPoint2D(Lx / 2.0, Ly / 2.0), New sPoint2D(0, Ly / 2.0 + DimOff))
            MyGrObjs.Add(New cGrEntDimLine(MyDim), "")

            'Ly
            MyDim = New cDimLine2D("Ly", New sPoint2D(-Lx / 2.0, -Ly / 2.0), New sPoint2D(-Lx / 2.0, Ly / 2.0), New sPoint2D(-Lx / 2.0 - DimOff, 0))
            MyGrObjs.Add(New cGrEntDimLine(MyDim), "")

            'L1
            MyDim = New cDimLine2D("L1", New sPoint2D(-Lx / 2.0, -Ly / 2.0), New sPoint2D(-Lx / 2.0 + Cant, -Ly / 2.0), New sPoint2D(0, -Ly / 2.0 - DimOff))
            ' Runs along the bottom edge from the left end at -2.25 to the first column centre at
            ' -1.5, which is Cant. S and L2 continue along the same edge.
            MyGrObjs.Add(New cGrEntDimLine(MyDim), "")

            'S
            MyDim = New cDimLine2D("S", New sPoint2D(-Lx / 2.0 + Cant, -Ly / 2.0), New sPoint2D(-Lx / 2.0 + Cant + ColSpacing, -Ly / 2.0), New sPoint2D(0, -Ly / 2.0 - DimOff))
            MyGrObjs.Add(New cGrEntDimLine(MyDim), "")

            'L2
            MyDim = New cDimLine2D("L2", New sPoint2D(Lx / 2.0 - Cant, -Ly / 2.0), New sPoint2D(Lx / 2.0, -Ly / 2.0), New sPoint2D(0, -Ly / 2.0 - DimOff))
            MyGrObjs.Add(New cGrEntDimLine(MyDim), "")

            DrawnGrapicModel.GrObjects.AddRange(MyGrObjs)

        End Function

        ''' <summary>
        ''' Binds the wrapper to its footing. The properties below read and write that footing's
        ''' fields, and no setter recomputes FootingLx or rebuilds the columns and footing.
        ''' </summary>
        Public Sub New(ByVal inObj As CombinedFooting, ByVal inCap As String)

            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()

        End Sub

#Region "Combined Footing Properties"

        ''' <summary>
        ''' Typed as CombinedFooting and hiding the base member of the same name, so the properties
        ''' reach the footing's fields without casts.
        ''' </summary>
        Public Shadows Parent As CombinedFooting

        ''' <summary>
        ''' Display-name attribute tied to cTabProperties through MyType. The cDisplayName
        ''' attributes below resolve to this nested class by scope.
        ''' </summary>
        Public Shadows Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(CombinedFooting.cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Lists property names in grid order. GetPropertyName takes each name from a lambda, so
        ''' the list is checked at compile time against the real properties. FootingLx is not in the
        ''' list.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
            Public Sub New()
                MyBase.SortOrder = New String() _
                                {
                                    GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Name),
                                    GetPropertyName(Of cTabProperties, String)(Function(obj) obj.FootingMat),
                       GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.FootingLy),
                       GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.FootingLeftCantilever),
                       GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.FootingRightCantilever),
                       GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.FootingTh),
                       GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MaximumMeshSize),
                       GetPropertyName(Of cTabProperties, String)(Function(obj) obj.ColumnSpacing),
                       GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.SoilCover),
                                    GetPropertyName(Of cTabProperties, cSoilDataForK)(Function(obj) obj.SoilData)
                               }
            End Sub
        End Class

#Region "General(without a into) properties"

        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryGeneral), cDisplayName("Name"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Name of combined footing."), Browsable(True), [ReadOnly](False)>
        Public Overrides Property Name() As String
            Get
                Return Me.Parent.Name
            End Get
            Set(ByVal Value As String)
                Me.Parent.Name = Value
            End Set
        End Property

        ''' <summary>
        ''' Returning False tells the property grid and designers that the value needs no persisting
        ''' and is not shown as changed. Each ShouldSerialize function below does the same.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function
#End Region

        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryFooting), cDisplayName("Footing Material"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("The material used for the footing."), cUnit(ZenvoTia.cDisplayUnit.eType.MATERIAL_TYPE), System.ComponentModel.Editor(GetType(ZenvoTia.cComboBoxEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(ZenvoTia.cComboBoxConverter)), Browsable(True), [ReadOnly](False)>
        Public Property FootingMat() As String
            Get
                ' The grid works with material names while the parent stores a GUID.
                ' GetMaterialName turns the GUID into the name shown, and the setter passes the
                ' field and the chosen name to SetMaterial.
                Return MaterialsHandler.GetMaterialName(Parent.FootingMaterialGUID)
            End Get
            Set(ByVal Value As String)
                MaterialsHandler.SetMaterial(Parent.FootingMaterialGUID, Value)
            End Set
        End Property
        Private Function ShouldSerializeFootingMat() As Boolean
            Return False
        End Function

        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryFooting), cDisplayName("Left Cantilever, L1"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Footing left cantilever length."), TypeConverter(GetType(ZenvoTia.cGlobalConverter)), Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True), [ReadOnly](False)>
        Public Property FootingLeftCantilever() As Double
            Get
                Return Me.Parent.FootingLeftCantilever
            End Get
            Set(ByVal Value As Double)
                Me.Parent.FootingLeftCantilever = Value
            End Set
        End Property
        Private Function ShouldSerializeFootingLeftCantilever() As Boolean
            Return False
        End Function

        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryFooting), cDisplayName("Right Cantilever, L2"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Footing right cantilever length."), TypeConverter(GetType(ZenvoTia.cGlobalConverter)), Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True), [ReadOnly](False)>
        Public Property FootingRightCantilever() As Double
            Get
                Return Me.Parent.FootingRightCantilever
            End Get
            Set(ByVal Value As Double)
                Me.Parent.FootingRightCantilever = Value
            End Set
        End Property
        Private Function ShouldSerializeFootingRightCantilever() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Read-only and hidden because the builders derive FootingLx, so editing it here would
        ''' have no lasting effect.
        ''' </summary>
        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryFooting), cDisplayName("Total Length, Lx"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Total length of footing, along the bridge bent cap beam."), TypeConverter(GetType(ZenvoTia.cGlobalConverter)), Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(False), [ReadOnly](True)>
        Public ReadOnly Property FootingLx() As Double
            Get
                Return Me.Parent.FootingLx
            End Get
        End Property
        Private Function ShouldSerializeFootingLx() As Boolean
            Return False
        End Function

        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryFooting), cDisplayName("Total Width, Ly"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Total width of footing, transverse to the bridge bent cap beam."), TypeConverter(GetType(ZenvoTia.cGlobalConverter)), Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True), [ReadOnly](False)>
        Public Property FootingLy() As Double
            Get
                Return Me.Parent.FootingLy
            End Get
            Set(ByVal Value As Double)
                Me.Parent.FootingLy = Value
            End Set
        End Property
        Private Function ShouldSerializeFootingLy() As Boolean
            Return False
        End Function


        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryFooting), cDisplayName("Thickness, T"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Total thickness of footing."), TypeConverter(GetType(ZenvoTia.cGlobalConverter)), Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True), [ReadOnly](False)>
        Public Property FootingTh() As Double
            Get
                Return Me.Parent.FootingTh
            End Get
            Set(ByVal Value As Double)
                Me.Parent.FootingTh = Value
            End Set
        End Property
        Private Function ShouldSerializeFootingTh() As Boolean
            Return False
        End Function


        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryFooting), cDisplayName("Max Mesh Size"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Maximum size of mesh."), TypeConverter(GetType(ZenvoTia.cGlobalConverter)), Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True), [ReadOnly](False)>
        Public Property MaximumMeshSize() As Double
            Get
                Return Me.Parent.MaximumMeshSize
            End Get
            Set(ByVal Value As Double)
                Me.Parent.MaximumMeshSize = Value
            End Set
        End Property
        Private Function ShouldSerializeMaximumMeshSize() As Boolean
            Return False
        End Function


        ''' <summary>
        ''' Shows fixed text instead of numbers because spacings come from
        ''' UpdateWithConnectionPoints or the defaults, not from the grid. The property has no
        ''' setter.
        ''' </summary>
        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategoryFooting), cDisplayName("Spacing, S"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Spacing between columns. Value is set by column connection points."), cUnit(cDisplayUnit.eType.LENGTH_DISPLAY), Browsable(True), [ReadOnly](True)>
        Public ReadOnly Property ColumnSpacing As String
            Get
                Return "Set at column points"
            End Get
        End Property

        Private Function ShouldSerializeColumnSpacing() As Boolean
            Return False
        End Function


        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategorySoilProperties), cDisplayName("Soil Cover, Sc"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("The distance above the insertion point where soil layers start."), TypeConverter(GetType(ZenvoTia.cGlobalConverter)), Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True), [ReadOnly](False)>
        Public Property SoilCover() As Double
            Get
                Return Me.Parent.SoilCover
            End Get
            Set(ByVal Value As Double)
                Me.Parent.SoilCover = Value
            End Set
        End Property
        Private Function ShouldSerializeSoilCover() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The editor may hand back a whole new object, which is stored as is. UpdateSoilData, run
        ''' by the defaults and by loading, later builds a fresh object and drops edits that were
        ''' not saved as Layers.
        ''' </summary>
        <ZENLELIX.ZenvoTia.cModelNamed.cCategory(CategorySoilProperties), cDisplayName("Layer Properties"), ZENLELIX.ZenvoTia.cModelNamed.cDescription("Values of vertical modulus of subgrade reaction in soil layers."), TypeConverter(GetType(System.ComponentModel.TypeConverter)), Editor(GetType(cSoilDataForKEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True), [ReadOnly](False)>
        Public Property SoilData() As cSoilDataForK
            Get
                Return Me.Parent.SoilData
            End Get
            Set(ByVal Value As cSoilDataForK)
                Me.Parent.SoilData = Value
            End Set
        End Property
        Private Function ShouldSerializeSoilData() As Boolean
            Return False
        End Function

#End Region

        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub


        ''' <summary>
        ''' Only FootingMat, matched without regard to case, goes through MaterialsHandler. Every
        ''' other value passes through unchanged, and the unit and format arguments are not used
        ''' here.
        ''' </summary>
        Public Overrides Function ConvertTo(ByVal PropertyName As String, ByVal PropertyValue As Object, ByVal ConvertUnits As Boolean, ByVal ShowFormatted As Boolean, Optional ByVal MyUnitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType = cDisplayUnit.eType.NoUnit) As Object

            If StrComp("FootingMat", PropertyName, CompareMethod.Text) = 0 Then
                Return MaterialsHandler.ConvertTo(PropertyValue)
            Else
                Return PropertyValue
            End If

        End Function

        Public Overrides Function ConvertFrom(ByVal PropertyName As String, ByVal Value As Object, ByVal ConvertUnits As Boolean, Optional ByVal MyUnitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType = cDisplayUnit.eType.NoUnit, Optional ByVal MyEnumType As System.Type = Nothing) As Object

            If StrComp("FootingMat", PropertyName, CompareMethod.Text) = 0 Then
                Return MaterialsHandler.ConvertFrom(Value)
            Else
                Return Value
            End If
        End Function

        ''' <summary>
        ''' Fills the combo list only for FootingMat. For any other property, DescriptionList is
        ''' left as passed.
        ''' </summary>
        Public Overrides Sub GetDescriptionList(ByVal PropertyName As String, ByRef DescriptionList As String(), Optional ByRef SortType As cComboBoxEditor.eSortType = cComboBoxEditor.eSortType.NONE)

            If StrComp("FootingMat", PropertyName, CompareMethod.Text) = 0 Then
                MaterialsHandler.GetDescriptionList(DescriptionList)
            End If

        End Sub

    End Class

#End Region


#Region "CONSTRUCTORS"

    ''' <summary>
    ''' Parameterless construction initializes fully through New(True).
    ''' </summary>
    Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' The base is built with False, and base Initialize runs only when DoInitialize is True. With
    ''' False, this class's fields stay at their type defaults, so ColumnSpacing and
    ''' ConnectionPoints are Nothing until something fills them.
    ''' </summary>
    Sub New(ByVal DoInitialize As Boolean)

        MyBase.New(False)

        If DoInitialize Then
            MyBase.Initialize()
        End If

    End Sub

    ''' <summary>
    ''' Copy constructor; InitializeMeFrom does the copying.
    ''' </summary>
    Sub New(ByVal value As CombinedFooting)

        MyBase.New(False)

        Me.InitializeMeFrom(value)

    End Sub

    ''' <summary>
    ''' Copies from another CombinedFooting. When inValue is Nothing or another model type, it sets
    ''' the name, template type and defaults instead.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)

        MyBase.InitializeMeFrom(inValue)

        Dim noWrite As Boolean = True

        If inValue IsNot Nothing Then

            Dim Model As CombinedFooting = TryCast(inValue, CombinedFooting)

            If Model IsNot Nothing Then
                noWrite = False

                Me.ColumnHeight = Model.ColumnHeight
                Me.ColumnCount = Model.ColumnCount
                ' ColumnSpacing goes into a new list, so adding or removing gaps on one footing
                ' leaves the other's list alone. A source whose ColumnSpacing is Nothing makes the
                ' List constructor throw.
                Me.ColumnSpacing = New List(Of Double)(Model.ColumnSpacing)
                Me.ColumnWidth = Model.ColumnWidth
                Me.ColumnDepth = Model.ColumnDepth
                Me.FootingMaterialGUID = Model.FootingMaterialGUID
                Me.FootingLeftCantilever = Model.FootingLeftCantilever
                Me.FootingRightCantilever = Model.FootingRightCantilever
                Me.FootingLx = Model.FootingLx
                Me.FootingLy = Model.FootingLy
                Me.FootingTh = Model.FootingTh
                Me.MaximumMeshSize = Model.MaximumMeshSize
                ' When the source has no points, this instance keeps whatever ConnectionPoints it
                ' already had.
                If Model.ConnectionPoints IsNot Nothing Then
                    ConnectionPoints = New List(Of sPoint2D)
                    For Each ptForCon As sPoint2D In Model.ConnectionPoints
                        ConnectionPoints.Add(ptForCon.Duplicate())
                    Next
                End If
                Me.SoilCover = Model.SoilCover
                Me.PileTipVertStiff = Model.PileTipVertStiff
                Me.AverageKs = Model.AverageKs
                Me.NKZones = Model.NKZones
                Me.ShearFactor = Model.ShearFactor
                ' SoilData and Spring are cloned when present. When the source lacks them, the
                ' current values here stay.
                If Model.SoilData IsNot Nothing Then Me.SoilData = Model.SoilData.Clone
                If Model.Spring IsNot Nothing Then Me.Spring = Model.Spring.Clone
                Me.OffsetX = Model.OffsetX

                ' Columns and footing are rebuilt from the copied values rather than copied, so
                ' the copy gets its own group objects.
                Me.CreateMainObjectsFromProperties()

            End If
        End If

        If noWrite Then

            ' Default path, taken when there is no CombinedFooting to copy from.
            Name = "Combined Footing"

            Me.PierFrameType = Templates.CombinedFooting

            'set some defaults just in case
            Me.ColumnCount = 2

            Me.NKZones = 2

            Me.PileTipVertStiff = 0

            ' Must be set before InitializeDefaultValues, because UpdateSoilData in the unit
            ' routines passes it to cSoilDataForK.
            Me.ShearFactor = 0.1

            Me.Spring = New FoundationSpring(-1, -1, -1, -1, 0, 0)

            Me.FootingMaterialGUID = ""

            InitializeDefaultValues()

        End If

    End Sub

    Private Sub InitializeDefaultValues()
        ' Picks US or SI defaults from the database length unit, with EMPTY treated like inches. A
        ' unit that matches no case leaves sizes, spacing, points and SoilData unset and builds no
        ' columns or footing.
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit

            Case ZENLELIX.NAUtil.Common.eLengthUnitType.EMPTY, ZENLELIX.NAUtil.Common.eLengthUnitType.IN

                InitializeDefaultValuesInUS()

            Case ZENLELIX.NAUtil.Common.eLengthUnitType.MM,
                ZENLELIX.NAUtil.Common.eLengthUnitType.CM,
                ZENLELIX.NAUtil.Common.eLengthUnitType.M

                InitializeDefaultValuesInSI()

        End Select

    End Sub

    ''' <summary>
    ''' Sizes are given in inches and scaled by the current length factor, and AverageKs is scaled
    ''' by force over length cubed. With both cantilevers at 96 and a spacing of 200, the builder
    ''' gives FootingLx = 96 + 96 + 200 = 392, times FctL.
    ''' </summary>
    Private Sub InitializeDefaultValuesInUS()

        Dim FctL As Double
        FctL = xApp.GetLengthFactor

        Dim FctF As Double
        FctF = xApp.GetForceFactor

        Me.ColumnHeight = 30 * FctL

        Me.ColumnSpacing = New List(Of Double)
        Me.ColumnSpacing.Add(0) 'spacing from the first column
        Me.ColumnSpacing.Add(200 * FctL)

        Me.ColumnWidth = 60 * FctL
        Me.ColumnDepth = 60 * FctL

        Me.FootingLeftCantilever = 96.0 * FctL
        Me.FootingRightCantilever = 96.0 * FctL
        Me.FootingTh = 36.0 * FctL
        Me.FootingLy = 180.0 * FctL

        Me.MaximumMeshSize = 36 * FctL

        Me.ConnectionPoints = New List(Of sPoint2D)
        ' Reuses the ColumnSpacing values as X positions, which match only because there is a
        ' single gap. Entries 0 and 200 give the points (0, 0) and (200·FctL, 0).
        For Each spacing As Double In ColumnSpacing
            Me.ConnectionPoints.Add(New sPoint2D(spacing, 0))
        Next

        Me.SoilCover = 36 * FctL
        Me.AverageKs = 0.1 * FctF / (FctL ^ 3)     'Kip/in3

        ' FootingTh, SoilCover, NKZones, AverageKs and ShearFactor must be set before this call.
        ' Thickness 36 and cover 36 over 2 zones give a zone depth of (3·36 + 36) / 2 = 72, times
        ' FctL.
        Me.UpdateSoilData()

        Me.X0 = 0
        Me.Y0 = 0
        Me.Z0 = 0
        Me.AngleAboutZ = 0

        ' Built last so the footing receives the SoilData just made.
        Me.CreateMainObjectsFromProperties()

    End Sub
    ''' <summary>
    ''' Same steps as the US routine, with metre values. Cantilevers of 2.5 and a spacing of 5 give
    ''' FootingLx = 10, and thickness 1 with cover 1 over 2 zones gives a zone depth of (3 + 1) / 2
    ''' = 2, each times FctL.
    ''' </summary>
    Private Sub InitializeDefaultValuesInSI()

        Dim FctL As Double
        FctL = xApp.GetLengthFactor

        Dim FctF As Double
        FctF = xApp.GetForceFactor

        Me.ColumnHeight = 0.75 * FctL

        Me.ColumnSpacing = New List(Of Double)
        Me.ColumnSpacing.Add(0) 'spacing from the first column
        Me.ColumnSpacing.Add(5 * FctL)

        Me.ColumnWidth = 1.5 * FctL
        Me.ColumnDepth = 1.5 * FctL

        Me.FootingLeftCantilever = 2.5 * FctL
        Me.FootingRightCantilever = 2.5 * FctL
        Me.FootingTh = 1.0 * FctL
        Me.FootingLy = 4.5 * FctL

        Me.MaximumMeshSize = 1 * FctL

        Me.ConnectionPoints = New List(Of sPoint2D)
        For Each spacing As Double In ColumnSpacing
            Me.ConnectionPoints.Add(New sPoint2D(spacing, 0))
        Next

        Me.SoilCover = 1.0 * FctL
        Me.AverageKs = 27000.0 * FctF / (FctL ^ 3)     'N/m3

        Me.UpdateSoilData()

        Me.X0 = 0
        Me.Y0 = 0
        Me.Z0 = 0
        Me.AngleAboutZ = 0

        Me.CreateMainObjectsFromProperties()


    End Sub

    ''' <summary>
    ''' Reapplies unit defaults to geometry, points and soil data. Name, material, Spring,
    ''' ShearFactor, NKZones and ColumnCount keep their current values.
    ''' </summary>
    Sub ResetToDefaults()
        Me.InitializeDefaultValues()
    End Sub
#End Region

#Region "CreateMainObjectFromProperies"

    ''' <summary>
    ''' Returns a full copy through the copy constructor.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New CombinedFooting(Me)
    End Function

    ''' <summary>
    ''' Replaces Columns and Foundation with new groups. It makes one ColumnUniform per
    ''' ColumnSpacing entry, named C0, C1 and so on, each with its own gap. The footing starts at
    ''' -FootingLeftCantilever, so the first column sits L1 from the footing's left end.
    ''' </summary>
    Protected Overrides Sub CreateMainObjectsFromProperties()

        Dim Spacing As Double = 0
        Me.Columns = New ColumnGroup

        For i As Integer = 0 To Me.ColumnSpacing.Count - 1
            Dim col_Spacing As Double = Me.ColumnSpacing(i)
            Spacing += col_Spacing
            Me.Columns.Add(New ColumnUniform("C" & i.ToString, ColumnWidth, ColumnDepth, 0, ColumnHeight, col_Spacing))
        Next

        ' For example, gaps {0, 4, 6} with cantilevers 1 and 2 give 1 + 2 + 10 = 13.
        Me.FootingLx = Me.FootingLeftCantilever + Me.FootingRightCantilever + Spacing

        Me.Foundation = New FoundationGroup
        Me.Foundation.Add(New Footing("ComboFooting1", Me.FootingMaterialGUID, Me.FootingLx, Me.FootingLy, Me.FootingTh, -Me.FootingLeftCantilever, Me.MaximumMeshSize, Me.ConnectionPoints, Me.Spring, Me.SoilCover, Me.AverageKs, Me.NKZones, Me.SoilData))

    End Sub

    ''' <summary>
    ''' Edits the existing group members in place instead of replacing the groups. It first trims or
    ''' pads Columns to ColumnCount.
    ''' </summary>
    Public Overrides Sub UpdateMainObjectsFromProperties()

        'groups might still contain an object, we don't want to loose it
        'we instead update it

        Dim Spacing As Double = 0
        If Me.Columns IsNot Nothing Then
            If Me.ColumnCount < Me.Columns.Count Then
                'we just remove the extra ones
                Me.Columns.RemoveRange(Me.ColumnCount, Me.Columns.Count - Me.ColumnCount)
            ElseIf Me.ColumnCount > Me.Columns.Count Then
                For i As Integer = 0 To Me.ColumnCount - Me.Columns.Count - 1
                    ' Added columns start with a gap of 0. The loop below then gives each
                    ' ColumnUniform its gap from ColumnSpacing, which must hold at least
                    ' ColumnCount entries.
                    Me.Columns.Add(New ColumnUniform("C" & i.ToString, Me.ColumnWidth, Me.ColumnDepth, 0, Me.ColumnHeight, 0))
                Next
            End If

            ' Only members that are ColumnUniform add to Spacing, so other column types do not
            ' lengthen the footing.
            For i As Integer = 0 To Me.Columns.Count - 1
                Dim Col As ColumnUniform = TryCast(Me.Columns(i), ColumnUniform)
                If Col IsNot Nothing Then
                    Dim col_Spacing As Double = Me.ColumnSpacing(i)
                    Spacing += col_Spacing
                    Col.Update(Me.ColumnWidth, Me.ColumnDepth, 0, Me.ColumnHeight, col_Spacing)
                End If
            Next
        End If
        ' With no Columns group, Spacing stays 0 and FootingLx is just the two cantilevers.
        Me.FootingLx = Me.FootingLeftCantilever + Me.FootingRightCantilever + Spacing

        ' Only the first foundation member is updated, and only when it is a Footing. This method
        ' never creates the group.
        If Me.Foundation IsNot Nothing AndAlso Me.Foundation.Count > 0 Then
            Dim fdn As Footing = TryCast(Me.Foundation(0), Footing)
            If fdn IsNot Nothing Then
                fdn.Update(Me.FootingMaterialGUID, Me.FootingLx, Me.FootingLy, Me.FootingTh, -Me.FootingLeftCantilever, Me.MaximumMeshSize, Me.ConnectionPoints, Me.Spring, Me.SoilCover, Me.AverageKs, Me.NKZones, Me.SoilData)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces SoilData with a new object and discards any edited layers. The third argument
    ''' spreads three footing thicknesses plus the soil cover over NKZones. For example, Th 1.2 and
    ''' Sc 0.9 over 3 zones give (3.6 + 0.9) / 3 = 1.5.
    ''' </summary>
    Protected Sub UpdateSoilData()
        Me.SoilData = New cSoilDataForK(2, Me.NKZones, (Me.FootingTh * 3 + Me.SoilCover) / Me.NKZones, Me.AverageKs, Me.ShearFactor)
    End Sub


    ''' <summary>
    ''' The base always builds in local coordinates because inGlobal is passed to it as False. For a
    ''' global request, frames, areas and restraints are then shifted along X by OffsetX, while Y
    ''' and Z stay unchanged.
    ''' </summary>
    Public Overrides Function GetModelForSAP(ByVal inOpts As sSAPMeshOptions, Optional ByVal inZenleLixSapModel As BelvoTec.cSapModel = Nothing, Optional ByVal inGlobal As Boolean = False) As cSapModel
        GetModelForSAP = MyBase.GetModelForSAP(inOpts, inZenleLixSapModel, False)

        'get mode of combined footing and move it in the global XY plane
        'as well as all of it's components
        If inGlobal Then
            GetModelForSAP.Frames.Move(Me.OffsetX, 0, 0)
            GetModelForSAP.Areas.Move(Me.OffsetX, 0, 0)
            GetModelForSAP.Restraints.Move(Me.OffsetX, 0, 0)
        End If
    End Function
#End Region

    ''' <summary>
    ''' Copies footing and soil fields from a shared property object, then rebuilds. The FootingLx
    ''' read here is recomputed from the cantilevers and the current ColumnSpacing, and columns and
    ''' PierFrameType are not read.
    ''' </summary>
    Public Overrides Sub FromBridgeFoundationProperty(ByVal obj As BridgeFoundationProperty)

        Me.FootingMaterialGUID = obj.FootingMaterialGUID
        Me.FootingLeftCantilever = obj.FootingLeftCantilever
        Me.FootingRightCantilever = obj.FootingRightCantilever
        Me.FootingLx = obj.FootingLx
        Me.FootingLy = obj.FootingLy
        Me.FootingTh = obj.FootingTh
        Me.MaximumMeshSize = obj.MaximumMeshSize
        Me.Spring = obj.Spring
        Me.SoilCover = obj.SoilCover
        Me.AverageKs = obj.AverageKs
        Me.NKZones = obj.NKZones
        Me.SoilData = obj.SoilData


        Me.CreateMainObjectsFromProperties()
    End Sub

    ''' <summary>
    ''' Mirrors FromBridgeFoundationProperty and also records PierFrameType as TemplateType. No
    ''' column data is included.
    ''' </summary>
    Public Overrides Function ToBridgeFoundationProperty() As BridgeFoundationProperty

        Dim ft As New BridgeFoundationProperty

        ft.TemplateType = Me.PierFrameType

        ft.FootingMaterialGUID = Me.FootingMaterialGUID
        ft.FootingLeftCantilever = Me.FootingLeftCantilever
        ft.FootingRightCantilever = Me.FootingRightCantilever
        ft.FootingLx = Me.FootingLx
        ft.FootingLy = Me.FootingLy
        ft.FootingTh = Me.FootingTh
        ft.MaximumMeshSize = Me.MaximumMeshSize
        ft.Spring = Me.Spring
        ft.SoilCover = Me.SoilCover
        ft.AverageKs = Me.AverageKs
        ft.NKZones = Me.NKZones
        ft.SoilData = Me.SoilData

        Return ft

    End Function

    ''' <summary>
    ''' Derives column gaps, connection points and OffsetX from column points in the plane, then
    ''' rebuilds. A pts of Nothing returns with no change, and an empty list fails at pts.First.
    ''' </summary>
    Public Overrides Sub UpdateWithConnectionPoints(ByVal pts As List(Of sPoint2D), ByVal refPt As sPoint2D)

        If pts Is Nothing Then Return

        Dim RefLine As New cLine2D(refPt, pts.First)
        ' Moves the line from refPt to the first point so that refPt is at the origin, then turns
        ' it by its own angle. OffsetX is then refPt's X minus the first point's X in that turned
        ' frame.
        RefLine.Move(-RefLine.Pt1.X, -RefLine.Pt1.Y)
        RefLine.Rotate(RefLine.AngleDeg)
        OffsetX = RefLine.Pt1.X - RefLine.Pt2.X

        'different points have different angles
        Dim RefAxis = New cLine2D(pts.First, pts.Last)
        Dim MyPts As New cPolyLine2D
        For Each pt As sPoint2D In pts
            MyPts.Points.Add(pt.Duplicate)
        Next
        ' Shifts the points so the first one is at the origin and turns them by the angle of the
        ' first-to-last axis. Their X values afterwards are read as column positions along that
        ' axis.
        MyPts.Move(-RefAxis.Pt1.X, -RefAxis.Pt1.Y)
        MyPts.Rotate(RefAxis.AngleDeg)

        Dim ColSpacing As New List(Of Double)
        For I As Integer = 1 To MyPts.Points.Count
            ColSpacing.Add(MyPts.Points(I).X)   'locations of their center
        Next

        ' ColumnCount follows the number of points, matching the ColumnSpacing entries built next.
        Me.ColumnCount = pts.Count
        Me.ColumnSpacing = New List(Of Double)
        Me.ColumnSpacing.Add(0)
        'spacing is difference between locations
        For I As Integer = 1 To ColSpacing.Count - 1
            ' Gaps are absolute differences between neighbouring positions, so they stay
            ' non-negative whichever way the points run. Positions 0, 4 and 10 give ColumnSpacing
            ' {0, 4, 6}, and with cantilevers 1 and 2, FootingLx becomes 13.
            Me.ColumnSpacing.Add(Math.Abs(ColSpacing(I) - ColSpacing(I - 1)))
        Next

        'connection point for footing is relative to the center of the footing, but on a plane defined on the footing phisycal plane,
        'so its first coordinate is along the footing Length Axis (global Dir 1), center of pier is at global (0,0)
        'so connection point footing[0].x=column[0].location.x-footing.StartPoint.x(start point is used as Orgin for connection points)

        'connection points
        Me.ConnectionPoints = New List(Of sPoint2D)
        ' Connection points keep the positions themselves, not the gaps: for example (0, 0), (4,
        ' 0) and (10, 0).
        For Each spacing As Double In ColSpacing
            Me.ConnectionPoints.Add(New sPoint2D(spacing, 0))
        Next

        Me.CreateMainObjectsFromProperties()

    End Sub

End Class
