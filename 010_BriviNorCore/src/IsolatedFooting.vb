' Models a bridge pier frame made of one uniform column on a single rectangular footing that rests
' on zoned soil springs. The public dimension, mesh, soil and spring fields drive everything else.
' CreateMainObjectsFromProperties builds new column and footing groups from them, and
' UpdateMainObjectsFromProperties pushes changed values into the existing first column and
' footing. Defaults are chosen by the database length unit and scaled by the application's length
' and force factors, and the soil data is derived from thickness, cover, Ks and zone count. The
' fields round-trip through a template property object and an XML stream, and a nested tab class
' exposes a subset to a property grid that writes straight back into these fields.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports NAUtil = ZENLELIX.NAUtil

Public Class IsolatedFooting
    Inherits BridgePierFrame

#Region " Class Implementation"

#Region " declaration "

    ' Isolated Footing Type Properties
    Private ColumnHeight As Double
    ''' <summary>
    ''' Plan size of the column, passed to ColumnUniform as its width and depth both at creation and
    ''' on in-place update.
    ''' </summary>
    Public ColumnWidth As Double
    Public ColumnDepth As Double
    ''' <summary>
    ''' Key of the footing material; the property grid never shows it directly but converts it to
    ''' and from a material name through MaterialsHandler.
    ''' </summary>
    Public FootingMaterialGUID As String
    ''' <summary>
    ''' The footing receives -FootingLx / 2 as its offset argument, so half the length lies on the
    ''' negative side; a 4 m footing gives -2 m.
    ''' </summary>
    Public FootingLx As Double
    Public FootingLy As Double
    ''' <summary>
    ''' Besides the footing itself, three times this thickness plus the soil cover sets the total
    ''' depth that UpdateSoilData splits into zones.
    ''' </summary>
    Public FootingTh As Double
    Public MaximumMeshSize As Double
    ''' <summary>
    ''' Added to three footing thicknesses in UpdateSoilData, so changing it changes every zone
    ''' thickness on the next rebuild.
    ''' </summary>
    Public SoilCover As Double
    ''' <summary>
    ''' Set to zero in the default branch and copied when cloning; no other code here reads it.
    ''' </summary>
    Public PileTipVertStiff As Double

    '--- Unified Meshing ----
    Public AverageKs As Double
    ''' <summary>
    ''' Divisor in UpdateSoilData; because / is floating-point division, a zero makes the zone
    ''' thickness infinite, or NaN when thickness and cover are both zero.
    ''' </summary>
    Public NKZones As Integer
    ''' <summary>
    ''' Replaced wholesale by each UpdateSoilData call, so any layers edited by the user are lost
    ''' unless they are restored afterwards, as ExtractFromXMLStream does.
    ''' </summary>
    Public SoilData As cSoilDataForK

    '--- Integration ----
    Public ShearFactor As Double

    ''' <summary>
    ''' Cloned when this object is copied; XML stores it as its AsString text and reads it back with
    ''' UpdateFrom on a fresh instance.
    ''' </summary>
    Public Spring As FoundationSpring

#End Region

#Region " constructor & finalize "

    ''' <summary>
    ''' Builds a fully initialized footing by passing True to the flagged constructor.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' The base is always built with False; base initialization runs only when DoInitialize is
    ''' True, otherwise the caller must fill the object.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then MyBase.Initialize()
    End Sub

    ''' <summary>
    ''' Copy constructor: base initialization is skipped because InitializeMeFrom either copies
    ''' every footing field or falls back to the defaults.
    ''' </summary>
    Public Sub New(ByVal value As IsolatedFooting)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

#End Region

#Region " ICloneable Members "

    ''' <summary>
    ''' Returns a new footing whose SoilData and Spring are clones and whose column and footing
    ''' objects are rebuilt rather than shared.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New IsolatedFooting(Me)
    End Function

#End Region

#Region " equal "

    ''' <summary>
    ''' The base copies its own state first; the footing fields are copied only when the source is
    ''' an IsolatedFooting, and any other input, including Nothing, falls through to the default
    ''' branch.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim DoneFlag As Boolean = True
        If inValue IsNot Nothing Then
            Dim sourceFooting As IsolatedFooting
            sourceFooting = TryCast(inValue, IsolatedFooting)
            If sourceFooting IsNot Nothing Then
                ' False here means the copy happened, so the default branch below is skipped.
                DoneFlag = False ' has been done
                ' do the copy here
                ColumnHeight = sourceFooting.ColumnHeight
                ColumnWidth = sourceFooting.ColumnWidth
                ColumnDepth = sourceFooting.ColumnDepth
                FootingMaterialGUID = sourceFooting.FootingMaterialGUID
                FootingLx = sourceFooting.FootingLx
                FootingLy = sourceFooting.FootingLy
                FootingTh = sourceFooting.FootingTh
                MaximumMeshSize = sourceFooting.MaximumMeshSize
                SoilCover = sourceFooting.SoilCover
                AverageKs = sourceFooting.AverageKs
                NKZones = sourceFooting.NKZones
                PileTipVertStiff = sourceFooting.PileTipVertStiff

                ShearFactor = sourceFooting.ShearFactor
                ' A source with no SoilData or Spring leaves this object's current value in place
                ' instead of clearing it.
                If sourceFooting.SoilData IsNot Nothing Then SoilData = sourceFooting.SoilData.Clone
                If sourceFooting.Spring IsNot Nothing Then Spring = sourceFooting.Spring.Clone
                ' Rebuilt after every field is copied so the new column and footing reflect the
                ' copied values rather than referring to the source's objects.
                CreateMainObjectsFromProperties()
            End If
        End If
        ' Default branch, reached for Nothing or a non-footing source.
        If DoneFlag Then
            Me.Name = "Isolated Footing"
            Me.PierFrameType = Templates.IsolatedFooting
            ' NKZones and ShearFactor must be set before InitializeDefaultValues, because
            ' UpdateSoilData divides by the first and passes the second.
            NKZones = 2
            PileTipVertStiff = 0.0#
            ShearFactor = 0.1 ' default average value, used to compute shear area

            ' matrix of stiffness constants

            Spring = New FoundationSpring(-1.0#, -1.0#, -1.0#, -1.0#, 0.0#, 0.0#)
            FootingMaterialGUID = ""
            ' Fills dimensions, Ks, soil data, origin and main objects according to the current
            ' length unit.
            InitializeDefaultValues()
        End If
    End Sub

#End Region

#Region " initialize and reset "

    ''' <summary>
    ''' Inch and foot units take the US set and millimetre, centimetre and metre take the SI set;
    ''' any other unit changes nothing, leaving dimensions and main objects as they were.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        Select Case NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case NAUtil.Common.eLengthUnitType.in, NAUtil.Common.eLengthUnitType.ft
                InitializeDefaultValuesInUS()
            Case NAUtil.Common.eLengthUnitType.mm, NAUtil.Common.eLengthUnitType.cm, NAUtil.Common.eLengthUnitType.m
                InitializeDefaultValuesInSI()
        End Select
    End Sub

    Private Sub InitializeDefaultValuesInUS()
        ' Each literal is multiplied by the application's factors; Ks is force per length cubed,
        ' so it is divided by LenFact cubed. With LenFact 2 and ForceFact 1, Ks becomes 0.1 / 8 =
        ' 0.0125.
        Dim LenFact As Double = xApp.GetLengthFactor
        Dim ForceFact As Double = xApp.GetForceFactor

        ColumnHeight = 30 * LenFact
        ColumnWidth = 60 * LenFact
        ColumnDepth = 60 * LenFact
        FootingLx = 160 * LenFact
        FootingLy = 160 * LenFact
        FootingTh = 36 * LenFact
        MaximumMeshSize = 36 * LenFact
        SoilCover = 36 * LenFact

        AverageKs = 0.1 * ForceFact / LenFact ^ 3 ' default average value, used to compute kv
        ' Called after thickness, cover and Ks are set because it reads all three.
        UpdateSoilData()

        X0 = 0
        Y0 = 0
        Z0 = 0
        AngleAboutZ = 0
        ' Built last so the column and footing take the final default values and origin.
        CreateMainObjectsFromProperties()
    End Sub

    ''' <summary>
    ''' Same order as the US set. With both factors at 1 it gives a 4 by 4 by 1 footing and Ks
    ''' 27000, and UpdateSoilData then gets a zone thickness of (3·1 + 1) / 2 = 2.
    ''' </summary>
    Private Sub InitializeDefaultValuesInSI()
        Dim LenFact As Double = xApp.GetLengthFactor
        Dim ForceFact As Double = xApp.GetForceFactor

        ColumnHeight = 0.75 * LenFact
        ColumnWidth = 1.5 * LenFact
        ColumnDepth = 1.5 * LenFact
        FootingLx = 4 * LenFact
        FootingLy = 4 * LenFact
        FootingTh = 1 * LenFact
        MaximumMeshSize = 1.0 * LenFact
        SoilCover = 1.0 * LenFact

        AverageKs = 27000.0 * ForceFact / LenFact ^ 3
        UpdateSoilData()

        X0 = 0
        Y0 = 0
        Z0 = 0
        AngleAboutZ = 0
        CreateMainObjectsFromProperties()
    End Sub

    ''' <summary>
    ''' Reapplies only the unit-based defaults; Name, NKZones, ShearFactor, Spring and the material
    ''' key keep their current values.
    ''' </summary>
    Public Sub ResetToDefaults()
        InitializeDefaultValues()
    End Sub

#End Region

#Region " convert to and from physical data "

    ''' <summary>
    ''' Replaces both groups with new ones, so anything that held the old column or footing objects
    ''' no longer sees later changes. The single column is named "C" and is placed at X0.
    ''' </summary>
    Protected Overrides Sub CreateMainObjectsFromProperties()
        Columns = New ColumnGroup
        Columns.Add(New ColumnUniform("C", ColumnWidth, ColumnDepth, 0, ColumnHeight, X0))
        Foundation = New FoundationGroup
        Foundation.Add(New Footing(
                       "IsoFooting1",
                       FootingMaterialGUID,
                       FootingLx,
                       FootingLy,
                       FootingTh,
                       -FootingLx / 2,
                       MaximumMeshSize,
                       Nothing,
                       Spring,
                       SoilCover,
                       AverageKs,
                       NKZones,
                       SoilData
                       ))
    End Sub

    ''' <summary>
    ''' Edits in place only the first column, if it is a ColumnUniform, and the first foundation, if
    ''' it is a Footing; empty groups or other types are left untouched. SoilData is passed as it
    ''' stands and is not rebuilt here.
    ''' </summary>
    Public Overrides Sub UpdateMainObjectsFromProperties()
        If Columns IsNot Nothing AndAlso Columns.Count > 0 Then
            Dim column As ColumnUniform = TryCast(Columns.Item(0), ColumnUniform)
            If column IsNot Nothing Then column.Update(ColumnWidth, ColumnDepth, Z0, ColumnHeight, X0)
        End If
        If Foundation IsNot Nothing AndAlso Foundation.Count > 0 Then
            Dim fBase As Footing = TryCast(Foundation.Item(0), Footing)
            If fBase IsNot Nothing Then fBase.Update(
                       FootingMaterialGUID,
                       FootingLx,
                       FootingLy,
                       FootingTh,
                       -FootingLx / 2,
                       MaximumMeshSize,
                       Nothing,
                       Spring,
                       SoilCover,
                       AverageKs,
                       NKZones,
                       SoilData
                       )
        End If
    End Sub

    ''' <summary>
    ''' Zone thickness is (3 × FootingTh + SoilCover) / NKZones; with thickness 1, cover 1 and 2
    ''' zones that is 4 / 2 = 2. A new object is always created, discarding any previous layers.
    ''' </summary>
    Protected Sub UpdateSoilData()
        SoilData = New cSoilDataForK(2.0, NKZones, (FootingTh * 3 + SoilCover) / NKZones,
                                     AverageKs, ShearFactor)
    End Sub

#End Region

#Region " template properties conversion "

    ''' <summary>
    ''' Takes only the footing, spring and soil fields; the column size and ShearFactor keep their
    ''' current values. Spring and SoilData are assigned as given, not cloned.
    ''' </summary>
    Public Overrides Sub FromBridgeFoundationProperty(obj As BridgeFoundationProperty)
        '--- Isolated Footing ----
        FootingMaterialGUID = obj.FootingMaterialGUID
        FootingLx = obj.FootingLx
        FootingLy = obj.FootingLy
        FootingTh = obj.FootingTh
        MaximumMeshSize = obj.MaximumMeshSize
        Spring = obj.Spring
        SoilCover = obj.SoilCover

        '--- Unified Integration ----
        AverageKs = obj.AverageKs
        NKZones = obj.NKZones
        SoilData = obj.SoilData

        ' Rebuilt so the loaded template values reach the column and footing objects.
        CreateMainObjectsFromProperties()
    End Sub

    ''' <summary>
    ''' Mirror of FromBridgeFoundationProperty that also stamps the template type, so the same field
    ''' set survives a round trip.
    ''' </summary>
    Public Overrides Function ToBridgeFoundationProperty() As BridgeFoundationProperty
        Dim ObjFoundation As New BridgeFoundationProperty
        With ObjFoundation
            .TemplateType = PierFrameType

            '--- Isolated Footing ----
            .FootingMaterialGUID = Me.FootingMaterialGUID
            .FootingLx = Me.FootingLx
            .FootingLy = Me.FootingLy
            .FootingTh = Me.FootingTh
            .MaximumMeshSize = Me.MaximumMeshSize
            .Spring = Me.Spring
            .SoilCover = Me.SoilCover

            '--- Unified Integration ----
            .AverageKs = Me.AverageKs
            .NKZones = Me.NKZones
            .SoilData = Me.SoilData
        End With

        Return ObjFoundation
    End Function

#End Region

#Region " XML file persistence "

    ''' <summary>
    ''' Written as the first value of the node; ExtractFromXMLStream rejects streams whose version
    ''' is zero, missing or higher than this.
    ''' </summary>
    Private Const classVersion As Double = 1.0#

    ''' <summary>
    ''' Writes a node whose values sit one tab deeper than the tag, in a fixed order. Spring and
    ''' Layers lines appear only when those objects exist, and the reader accepts values in any
    ''' order.
    ''' </summary>
    Public Overrides Sub AddToXMLStream(inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
        If (inStream Is Nothing) Then
            Throw New cException(cException.eType.EmptyArgument)
        End If
        inStream.WriteNodeStart(inTag, inTab)
        With inStream
            .WriteValueLine("ClassVersion", classVersion, inTab + inStream.Tab)
            .WriteValueLine("Name", Name, inTab + inStream.Tab)

            ' Isolated Footing
            .WriteValueLine("FootingLx", FootingLx, inTab + inStream.Tab)
            .WriteValueLine("FootingLy", FootingLy, inTab + inStream.Tab)
            .WriteValueLine("FootingTh", FootingTh, inTab + inStream.Tab)
            .WriteValueLine("AverageKs", AverageKs, inTab + inStream.Tab)
            .WriteValueLine("NKZones", NKZones, inTab + inStream.Tab)
            .WriteValueLine("FootingMaterialGUID", FootingMaterialGUID, inTab + inStream.Tab)
            .WriteValueLine("MaximumMeshSize", MaximumMeshSize, inTab + inStream.Tab)
            .WriteValueLine("SoilCover", SoilCover, inTab + inStream.Tab)
            If Spring IsNot Nothing Then .WriteValueLine("Spring", Spring.AsString, inTab + inStream.Tab)
            ' Saved layers are written as text so that a load can restore user-edited layers over
            ' the recomputed ones.
            If SoilData IsNot Nothing AndAlso SoilData.Layers IsNot Nothing Then .WriteValueLine("Layers", SoilData.LayersText(), inTab + inStream.Tab)

            .WriteNodeEnd(inTag, inTab)
        End With
    End Sub

    ''' <summary>
    ''' ClassVersion must be the first line, otherwise the version stays 0 and loading fails. Lines
    ''' are then read until the end tag, unknown tags are ignored, and if the stream ends first the
    ''' soil data and main objects are not rebuilt.
    ''' </summary>
    Public Overrides Sub ExtractFromXMLStream(inStream As cXMLStream, inEndTag As String)
        If (inStream Is Nothing) Then
            Throw New cException(cException.eType.EmptyArgument)
        End If

        ' read next line from file,try to find the class version info
        Dim ClassVersionInStream As Integer = 0
        Dim SoilLayers As List(Of cSoilKVal) = Nothing
        inStream.ReadNextLine()
        ' Read as an integer and compared with the Double constant, so only version 1 passes the
        ' check below.
        If inStream.TagText = "ClassVersion" Then ClassVersionInStream = inStream.ValInteger ' load the integer for the version.

        If (ClassVersionInStream <= 0 OrElse ClassVersionInStream > classVersion) Then
            Throw New cException(cException.eType.InvalidCaseObjectVersion)
        End If
        If ClassVersionInStream <= 1 Then
            While (Not inStream.EOF)
                ' read all the data owned by this object
                inStream.ReadNextLine()

                Select Case inStream.TagText
                    Case "Name"
                        Name = inStream.ValString()

                    Case "FootingLx"
                        FootingLx = inStream.ValDouble

                    Case "FootingLy"
                        FootingLy = inStream.ValDouble

                    Case "FootingTh"
                        FootingTh = inStream.ValDouble

                    Case "AverageKs"
                        AverageKs = inStream.ValDouble

                    Case "NKZones"
                        NKZones = inStream.ValInteger

                    Case "FootingMaterialGUID"
                        FootingMaterialGUID = inStream.ValString

                    Case "MaximumMeshSize"
                        MaximumMeshSize = inStream.ValDouble

                    Case "SoilCover"
                        SoilCover = inStream.ValDouble

                    Case "Spring"
                        ' A fresh spring is filled from the text that AsString produced when
                        ' saving.
                        Spring = New FoundationSpring
                        Spring.UpdateFrom(inStream.ValString)

                    ' Parsed layers are held until the end tag, because UpdateSoilData there would
                    ' otherwise overwrite them.
                    Case "Layers" : SoilLayers = cSoilDataForK.LayersFrom(inStream.ValString)

                    ' Soil layers are recomputed from the loaded thickness, cover, Ks and zone
                    ' count, the saved layers (if any) replace them, and then the objects are
                    ' rebuilt in that order.
                    Case inEndTag ' at the end of the material object
                        UpdateSoilData()
                        If SoilLayers IsNot Nothing Then SoilData.Layers = SoilLayers
                        CreateMainObjectsFromProperties()
                        Exit While

                End Select
            End While
        Else
            Throw New cException(cException.eType.InvalidCaseObjectVersion)
        End If
        Return
    End Sub

#End Region

#Region " tabbed property implementation "

    ''' <summary>
    ''' Each call wraps this footing in a new grid object captioned "Properties".
    ''' </summary>
    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function

    ''' <summary>
    ''' Grid view of the footing. Every property reads or writes the parent field directly, so
    ''' setting a value does not rebuild SoilData or the main objects; the sorter fixes the display
    ''' order.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryFooting As String = "Footing\4"
        Protected Const CategorySoilProperties As String = "Soil Properties\3"

        ''' <summary>
        ''' The image entity is sized to the bitmap, and four lines frame it centred on the origin:
        ''' a 200 by 100 image gives corners at (±100, ±50).
        ''' </summary>
        Friend Overrides Function GetGrapicModel(UseLargeImage As Boolean) As ZENLELIX.NAUtil.Gr2D.cGraphicModel
            Dim ObjectModel As New ZENLELIX.NAUtil.Gr2D.cGraphicModel
            Dim DrawingName As String = "Isolated Footing"
            Dim ImageEntity As New ZENLELIX.NAUtil.Gr2D.cGrEntImage(If(UseLargeImage, My.Resources._0_Isolated_Footing_XL, My.Resources._0_Isolated_Footing_L), DrawingName)
            ImageEntity.Width = ImageEntity.Image.Size.Width
            ImageEntity.Height = ImageEntity.Image.Size.Height
            ' A transparent colour lets the frame lines take part in the view without being
            ' visible.
            Dim RedDP As New ZENLELIX.NAUtil.Gr2D.sDrawProperties(Drawing.Color.Transparent)
            ' create the live view
            Dim AView As New ZENLELIX.NAUtil.Gr2D.sView2D(DrawingName)
            AView.Caption.Visible = False

            Dim BigL As New ZENLELIX.NAUtil.Gr2D.cLine2D(-ImageEntity.Width / 2, -ImageEntity.Height / 2, -ImageEntity.Width / 2, ImageEntity.Height / 2)
            BigL.DrawProperties = RedDP
            AView.Lines.Add(BigL)
            BigL = New ZENLELIX.NAUtil.Gr2D.cLine2D(-ImageEntity.Width / 2, ImageEntity.Height / 2, ImageEntity.Width / 2, ImageEntity.Height / 2)
            BigL.DrawProperties = RedDP
            AView.Lines.Add(BigL)
            BigL = New ZENLELIX.NAUtil.Gr2D.cLine2D(ImageEntity.Width / 2, ImageEntity.Height / 2, ImageEntity.Width / 2, -ImageEntity.Height / 2)
            BigL.DrawProperties = RedDP
            AView.Lines.Add(BigL)
            BigL = New ZENLELIX.NAUtil.Gr2D.cLine2D(ImageEntity.Width / 2, -ImageEntity.Height / 2, -ImageEntity.Width / 2, -ImageEntity.Height / 2)
            BigL.DrawProperties = RedDP
            AView.Lines.Add(BigL)

            Dim FrontView As New ZENLELIX.NAUtil.Gr2D.cGrView2D(" ", "SI", 1.0, 0.18, 0.18, 0.01)
            FrontView.IsCurrent = True
            FrontView.DrawnEntities.Add(ImageEntity, "")
            FrontView.View2D = AView
            FrontView.View2D.UpdateEntitiesList()
            FrontView.ComputeBounds()
            ObjectModel.GrObjects.Add(FrontView, "")
            Return ObjectModel
        End Function

        ''' <summary>
        ''' Returns the same resource bitmaps that GetGrapicModel wraps, chosen by size.
        ''' </summary>
        Friend Overrides Function GetGrapicImage(UseLargeImage As Boolean) As Drawing.Bitmap
            If UseLargeImage Then
                Return My.Resources._0_Isolated_Footing_XL
            Else
                Return My.Resources._0_Isolated_Footing_L
            End If
        End Function

        ''' <summary>
        ''' Builds a schematic from unit cD = 0.25: a 0.5 square and two 1.5 squares with dimension
        ''' lines offset by 0.3. For example, the Wx line runs from (-0.25, 0.25) to (0.25, 0.25)
        ''' with its label point at y = 0.55.
        ''' </summary>
        Private Function DrawnGrapicModel() As ZENLELIX.NAUtil.Gr2D.cGraphicModel
            Dim oModel As New ZENLELIX.NAUtil.Gr2D.cGraphicModel
            Dim cD As Double = 0.25
            Dim FootWidth As Double = 2 * cD
            Dim FootHeight As Double = 2 * cD
            Dim FootLenght As Double = 6 * cD
            Dim FootDepth As Double = 6 * cD
            Dim OffsetToDim As Double = 0.3

            Dim objList As New ZENLELIX.NAUtil.Gr2D.cGraphicObjects
            Dim objFootRF As New ZENLELIX.NAUtil.Gr2D.cGrEntRectangle(0, 0, FootWidth, FootHeight)
            objList.Add(objFootRF, "")

            Dim objFootRL As New ZENLELIX.NAUtil.Gr2D.cGrEntRectangle(0, 0, FootLenght, FootDepth)
            objList.Add(objFootRL, "")

            Dim objD As ZENLELIX.NAUtil.Gr2D.cDimLine2D
            objD = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Wx", New ZENLELIX.NAUtil.Gr2D.sPoint2D(-FootWidth / 2, FootHeight / 2), New ZENLELIX.NAUtil.Gr2D.sPoint2D(FootWidth / 2, FootHeight / 2), New ZENLELIX.NAUtil.Gr2D.sPoint2D(0, FootWidth / 2 + OffsetToDim))
            Dim objFWx As New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(objD)
            objList.Add(objFWx, "")

            objD = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Hy", New ZENLELIX.NAUtil.Gr2D.sPoint2D(-FootWidth / 2, -FootHeight / 2), New ZENLELIX.NAUtil.Gr2D.sPoint2D(-FootWidth / 2, FootHeight / 2), New ZENLELIX.NAUtil.Gr2D.sPoint2D(-FootWidth / 2 - OffsetToDim, 0))
            Dim objFHy As New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(objD)
            objList.Add(objFHy, "")

            Dim objFootRT As New ZENLELIX.NAUtil.Gr2D.cGrEntRectangle(0, 0, FootLenght, FootDepth)
            objList.Add(objFootRT, "")

            objD = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Lx", New ZENLELIX.NAUtil.Gr2D.sPoint2D(-FootLenght / 2, FootDepth / 2), New ZENLELIX.NAUtil.Gr2D.sPoint2D(FootLenght / 2, FootDepth / 2), New ZENLELIX.NAUtil.Gr2D.sPoint2D(0, FootDepth / 2 + OffsetToDim))
            Dim objFLx As New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(objD)
            objList.Add(objFLx, "")

            objD = New ZENLELIX.NAUtil.Gr2D.cDimLine2D("Ly", New ZENLELIX.NAUtil.Gr2D.sPoint2D(-FootLenght / 2, -FootDepth / 2), New ZENLELIX.NAUtil.Gr2D.sPoint2D(-FootLenght / 2, FootDepth / 2), New ZENLELIX.NAUtil.Gr2D.sPoint2D(-FootLenght / 2 - OffsetToDim, 0))
            Dim objFLy As New ZENLELIX.NAUtil.Gr2D.cGrEntDimLine(objD)
            objList.Add(objFLy, "")

            oModel.GrObjects.AddRange(objList)
            Return oModel
        End Function

        ''' <summary>
        ''' Parent must be set before UpdateBrowsableProperties and before any property is read,
        ''' since every accessor dereferences it.
        ''' </summary>
        Public Sub New(inObj As IsolatedFooting, inCap As String)
            MyBase.New()
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Passes straight through to the parent's Name.
        ''' </summary>
        <Browsable(True),
         [ReadOnly](False),
         cModelNamed.cCategory(CategoryGeneral),
         cDisplayName("Name"),
         cModelNamed.cDescription("Name of isolated footing.")>
        Public Overrides Property Name() As String
            Get
                Return Parent.Name
            End Get
            Set(ByVal Value As String)
                Parent.Name = Value
            End Set
        End Property

        ''' <summary>
        ''' By ComponentModel convention, returning False tells designers not to serialize the
        ''' value; each ShouldSerialize function below follows the same pattern.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function


        ''' <summary>
        ''' The grid shows the material name looked up from the parent's GUID; the setter hands that
        ''' GUID field and the chosen name to MaterialsHandler.SetMaterial.
        ''' </summary>
        <Browsable(True),
         [ReadOnly](False),
         cModelNamed.cCategory(CategoryFooting),
         cDisplayName("Footing Material"),
         cModelNamed.cDescription("The material used for the footing."),
         Editor(GetType(cComboBoxEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cComboBoxConverter)),
         cUnit(cDisplayUnit.eType.Generic)>
        Public Property FootingMat() As String
            Get
                Return MaterialsHandler.GetMaterialName(Parent.FootingMaterialGUID)
            End Get
            Set(ByVal Value As String)
                MaterialsHandler.SetMaterial(Parent.FootingMaterialGUID, Value)
            End Set
        End Property

        Private Function ShouldSerializeFootingMat() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Writes only the parent field; the footing object sees the change after
        ''' UpdateMainObjectsFromProperties or a rebuild.
        ''' </summary>
        <Browsable(True),
         [ReadOnly](False),
         cModelNamed.cCategory(CategoryFooting),
         cDisplayName("Total Length, Lx"),
         cModelNamed.cDescription("Total length of footing along the bridge bent cap beam."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property LengthLx() As Double
            Get
                Return Parent.FootingLx
            End Get
            Set(ByVal Value As Double)
                Parent.FootingLx = Value
            End Set
        End Property

        Private Function ShouldSerializeLengthLx() As Boolean
            Return False
        End Function

        <Browsable(True),
         [ReadOnly](False),
         cModelNamed.cCategory(CategoryFooting),
         cDisplayName("Total Width, Ly"),
         cModelNamed.cDescription("Total length of footing transverse to the bridge bent cap beam."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property LengthLy() As Double
            Get
                Return Parent.FootingLy
            End Get
            Set(ByVal Value As Double)
                Parent.FootingLy = Value
            End Set
        End Property

        Private Function ShouldSerializeLengthLy() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Changing the thickness here does not resize the soil zones until UpdateSoilData runs
        ''' again.
        ''' </summary>
        <Browsable(True),
         [ReadOnly](False),
         cModelNamed.cCategory(CategoryFooting),
         cDisplayName("Thickness, T"),
         cModelNamed.cDescription("Total thickness of footing."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property Thickness() As Double
            Get
                Return Parent.FootingTh
            End Get
            Set(ByVal Value As Double)
                Parent.FootingTh = Value
            End Set
        End Property

        Private Function ShouldSerializeThickness() As Boolean
            Return False
        End Function

        <Browsable(True),
         [ReadOnly](False),
         cModelNamed.cCategory(CategoryFooting),
         cDisplayName("Max Mesh Size"),
         cModelNamed.cDescription("Maximum size of mesh."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property MaximumMeshSize As Double
            Get
                Return Parent.MaximumMeshSize
            End Get
            Set(ByVal Value As Double)
                Parent.MaximumMeshSize = Value
            End Set
        End Property

        Private Function ShouldSerializeMaximumMeshSize() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Like the thickness, the cover enters the zone thickness only at the next UpdateSoilData.
        ''' </summary>
        <Browsable(True),
         [ReadOnly](False),
         cModelNamed.cCategory(CategorySoilProperties),
         cDisplayName("Soil Cover, Sc"),
         cModelNamed.cDescription("The distance above the insertion point where soil layers start."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property SoilCover As Double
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

        ''' <summary>
        ''' Edited through the soil-data editor, which receives the parent's object itself.
        ''' </summary>
        <Browsable(True),
         [ReadOnly](False),
         cModelNamed.cCategory(CategorySoilProperties),
         cDisplayName("Layer Properties"),
         cModelNamed.cDescription("Values of vertical modulus of subgrade reaction in soil layers."),
         Editor(GetType(cSoilDataForKEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(TypeConverter))>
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

        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Only FootingMat, matched by name without regard to case, is routed through
        ''' MaterialsHandler; every other property value is returned unchanged, whatever the unit
        ''' flags say.
        ''' </summary>
        Public Overrides Function ConvertTo(PropertyName As String,
                                PropertyValue As Object,
                                ConvertUnits As Boolean,
                                ShowFormatted As Boolean,
                           Optional MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit) As Object
            If StrComp(NameOf(cTabProperties.FootingMat), PropertyName, CompareMethod.Text) = 0 Then
                Return MaterialsHandler.ConvertTo(PropertyValue)
            Else
                Return PropertyValue
            End If
        End Function

        ''' <summary>
        ''' Same name test as ConvertTo, turning the chosen display value back through
        ''' MaterialsHandler.
        ''' </summary>
        Public Overrides Function ConvertFrom(PropertyName As String,
                                Value As Object,
                                ConvertUnits As Boolean,
                            Optional MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit,
                            Optional MyEnumType As Type = Nothing) As Object
            If StrComp(NameOf(cTabProperties.FootingMat), PropertyName, CompareMethod.Text) = 0 Then
                Return MaterialsHandler.ConvertFrom(Value)
            Else
                Return Value
            End If
        End Function

        ''' <summary>
        ''' Fills the drop-down list only for FootingMat; for any other property DescriptionList is
        ''' left as passed.
        ''' </summary>
        Public Overrides Sub GetDescriptionList(PropertyName As String, ByRef DescriptionList() As String, Optional ByRef SortType As cComboBoxEditor.eSortType = cComboBoxEditor.eSortType.None)
            If StrComp(NameOf(cTabProperties.FootingMat), PropertyName, CompareMethod.Text) = 0 Then
                MaterialsHandler.GetDescriptionList(DescriptionList)
            End If
        End Sub

        ''' <summary>
        ''' The cDisplayName attributes on the properties above resolve to this nested class, which
        ''' ties their display names to cTabProperties through MyType.
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Grid order is name, material, Lx, Ly, thickness, mesh size, cover, soil data. The names
        ''' come from lambda selectors rather than string literals, so removing or renaming a
        ''' property breaks compilation here.
        ''' </summary>
        Class PropertyNameSorter : Inherits cPropertyNameSorterBase

            Sub New()
                MyBase.New()
                SortOrder = New String() {
                    GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Name),
                    GetPropertyName(Of cTabProperties, String)(Function(obj) obj.FootingMat),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LengthLx),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LengthLy),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MaximumMeshSize),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.SoilCover),
                    GetPropertyName(Of cTabProperties, cSoilDataForK)(Function(obj) obj.SoilData)
                }
            End Sub

        End Class

        ''' <summary>
        ''' The footing being edited; assigned only in the constructor.
        ''' </summary>
        Public Parent As IsolatedFooting

    End Class

#End Region

#End Region


End Class
