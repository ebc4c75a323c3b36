' Models a straight column with a constant cross section and turns it into XML, a display mesh and
' analysis frames or shells. Construction goes through the base with initialization deferred.
' InitializeMeFrom then applies defaults unless it is copying from another ColumnUniform. The
' geometry methods read the first entry of Sections together with X0, Y0, RefZLevel and
' TotalHeight, and place their result at (X0, Y0, RefZLevel). The nested cTabProperties exposes
' Name, ColumnType and TotalHeight to a property grid by forwarding each read and write to its
' Parent.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Common
Imports System.ComponentModel

Public Class ColumnUniform
    Inherits ColumnBase

#Region "XML"
    ''' <summary>
    ''' Only RefZLevel and TotalHeight are written, each indented one tab deeper than the node
    ''' start. ExtractFromXMLStream reads the same two tags back.
    ''' </summary>
    Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
        inStream.WriteNodeStart(inTag, inTab)
        With inStream
            .WriteValueLine("RefZLevel", Me.RefZLevel, inTab & inStream.Tab)
            .WriteValueLine("TotalHeight", Me.TotalHeight, inTab & inStream.Tab)
            .WriteNodeEnd(inTag, inTab)
        End With
    End Sub

    Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
        ' Reads line by line until the end tag or the end of the stream. Unknown tags are skipped.
        ' A tag missing from the stream leaves the current value, such as a constructor default,
        ' in place.
        Do While Not inStream.EOF()
            inStream.ReadNextLine()
            Select Case inStream.TagText
                Case "RefZLevel"
                    Me.RefZLevel = inStream.ValDouble
                Case "TotalHeight"
                    Me.TotalHeight = inStream.ValDouble
                Case inEndTag
                    Exit Do
            End Select
        Loop
    End Sub

    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function
#End Region

#Region "Constructors"
    Public Sub New()
        Me.New(True)
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        ' Passing False to the base and calling Initialize only when asked lets this constructor's
        ' argument decide whether initialization runs. The copy constructor relies on
        ' InitializeMeFrom instead.
        MyBase.New(False)
        If DoInitialize Then MyBase.Initialize()
    End Sub

    Public Sub New(ByVal value As ColumnUniform)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    Public Sub New(ByVal inName As String, ByVal inWx As Double, ByVal inHy As Double, ByVal inZ0 As Double, ByVal inHeight As Double, ByVal inX0 As Double)
        ' New() applies the defaults first, so the values set below replace them. The rectangle is
        ' given height before width, the same order Update uses.
        Me.New()
        Me.Name = inName
        Me.Sections.Add(New ColumnXSRectangle("XS", inHy, inWx))
        Me.RefZLevel = inZ0
        Me.TotalHeight = inHeight
        Me.X0 = inX0
    End Sub

#End Region

#Region "cModelBase Implementation"
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DoInit As Boolean = True
        ' A ColumnUniform source skips the defaults. A Nothing source, or any other model type,
        ' gets ColumnType Uniform, the image name and the default height.
        If inValue IsNot Nothing AndAlso TypeOf (inValue) Is ColumnUniform Then DoInit = False
        If DoInit Then
            'Set Member values to Default
            Me.ColumnType = ColumnTypes.Uniform
            Me.ImageName = "Pier_Solid_Rectangle"

            Me.InitializeDefaultValues()
        End If
    End Sub

    Private Sub InitializeDefaultValues()

        ' Only the English units (in, ft) and the SI units (m, mm, cm) are handled. Any other
        ' DBLengthUnit matches no Case and leaves TotalHeight unchanged.
        Select Case xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.english_in, eLengthUnitType.english_ft
                Me.InitializeDefaultValuesInUS()
            Case eLengthUnitType.SI_m, eLengthUnitType.SI_mm, eLengthUnitType.SI_cm
                Me.InitializeDefaultValuesInSI()
        End Select
    End Sub
    Private Sub InitializeDefaultValuesInUS()
        Dim LenFact As Double = xApp.GetLengthFactor

        ' The height is scaled by GetLengthFactor. With a factor of 1 the US default is 240, and
        ' the SI default below is 6.
        Me.TotalHeight = 240 * LenFact
    End Sub
    Private Sub InitializeDefaultValuesInSI()
        Dim LenFact As Double = xApp.GetLengthFactor
        Me.TotalHeight = 6 * LenFact
    End Sub
    Public Overrides Function Clone() As cModelBase
        Return New ColumnUniform(Me)
    End Function
#End Region

#Region "Views"
    Public Sub Update(ByVal inWx As Double, ByVal inHy As Double, ByVal inZ0 As Double, ByVal inHeight As Double, ByVal inX0 As Double)

        ' Only the first section is resized, and only if it is a ColumnXSRectangle. With no
        ' sections, or another section type, the position and height are still updated.
        If Me.Sections IsNot Nothing AndAlso Me.Sections.Count > 0 Then
            Dim xs As ColumnXSRectangle = TryCast(Me.Sections(0), ColumnXSRectangle)
            If xs IsNot Nothing Then xs.Update(inHy, inWx)
        End If
        Me.RefZLevel = inZ0
        Me.TotalHeight = inHeight
        Me.X0 = inX0
    End Sub
    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
        inDS.MeshPrefs.ParentType = "Column"
        Dim OutEnts As New cGMEntities(0)
        ' If the first section is not a ColumnXSRectangle, no mesh is built and the empty
        ' collection is returned.
        Dim XS As ColumnXSRectangle = TryCast(Me.Sections(0), ColumnXSRectangle)
        If XS IsNot Nothing Then
            ' The plate uses the section width and height and runs from z = 0 to z = TotalHeight
            ' at the origin. The whole result is moved to the column's position afterwards.
            Dim RectPlate As New sPlateRectangle(XS.Width, XS.Height, Me.TotalHeight, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, Me.TotalHeight), Me.TotalHeight / 2)
            Dim Cols As cGMEntities = RectPlate.GetGlobalMesh(inDS.MeshPrefs)
            ' When the first section reports circle or NGon type, each mesh entity is cast to
            ' cGMTriangle and its normals are recomputed. The collection is indexed from 1 to
            ' Count.
            Select Case CType(Me.Sections(0), ColumnXSBase).ColumnXSType
                Case ColumnXSBase.XSTypes.circle, ColumnXSBase.XSTypes.NGon
                    For ii As Integer = 1 To Cols.Count
                        DirectCast(Cols(ii), cGMTriangle).UpdateNormals(True)
                    Next
            End Select
            OutEnts.Add(Cols)
            ' The entities take the system column color at index 1. They are then translated from
            ' the origin by X0, Y0 and RefZLevel.
            OutEnts.AssignColor(xApp.DisplayOptions.GetSystemColorOf(eStandardMatUsage.Column, 1).ToArgb)
            OutEnts.Move(Me.X0, Me.Y0, Me.RefZLevel)
        End If
        Return OutEnts
    End Function
#End Region

#Region "SAP Model"
    Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
        Dim OutFrms As New cSAPFrames
        ' A frame is produced only for the FrameColumn option; otherwise an empty collection is
        ' returned.
        If inOpts.Columns = MeshColumns.FrameColumn Then
            Dim myFrm As New cSAPFrame
            With myFrm
                .Name = Me.Name

                .Pt1 = New cSAPPoint(Me.X0, Me.Y0, RefZLevel)
                ' The frame is vertical. For RefZLevel 2 and TotalHeight 6, it runs from z = 2 to
                ' z = 8 at (X0, Y0).
                .Pt2 = New cSAPPoint(Me.X0, Me.Y0, RefZLevel + Me.TotalHeight)
                ' Both end sections use the same depth and width from the first section, so the
                ' frame is prismatic. The frame property is then looked up from the model using
                ' both.
                .StartXs = New cFrameSection(Me.Name & "-XS", eStandardMatUsage.Column, Me.Sections(0).GetMaxDepth, Me.Sections(0).GetMaxWidth)
                .EndXs = New cFrameSection(Me.Name & "-XS", eStandardMatUsage.Column, Me.Sections(0).GetMaxDepth, Me.Sections(0).GetMaxWidth)
                .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Column, .StartXs, .EndXs)
                .AddGroup(Me.StageGroup.Name)
            End With
            OutFrms.Add(myFrm)
        End If
        Return OutFrms
    End Function

    Public Overrides Function GetShellObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas
        Dim OutShells As New cSapAreas
        ' Only the Shell option produces areas. The column becomes two strips of four quads, one
        ' on each side of the centre line in the XZ plane.
        If inOpts.Columns = MeshColumns.Shell Then
            Dim Pts1 As New List(Of sPoint3D)
            Dim Pts2 As New List(Of sPoint3D)
            Dim Pts3 As New List(Of sPoint3D)
            Dim numSeg As Integer = 4
            ' Xpos is half the section depth and Dz is a quarter of the height. For depth 2 and
            ' height 8, the three point lines sit at x = -1, 0 and 1, with z = 0, 2, 4, 6 and 8.
            Dim Xpos As Double = Me.Sections(0).GetMaxDepth / 2
            Dim Dz As Double = Me.TotalHeight / numSeg
            Dim z0 = Me.RefZLevel
            Dim tFrm As Double = Me.Sections(0).GetMaxWidth
            'first pts
            For ii = 0 To numSeg
                Pts1.Add(New sPoint3D(-Xpos, 0, Dz * ii))
            Next
            'center pts
            For ii = 0 To numSeg
                Pts2.Add(New sPoint3D(0, 0, Dz * ii))
            Next
            'next pts
            For ii = 0 To numSeg
                Pts3.Add(New sPoint3D(Xpos, 0, Dz * ii))
            Next
            'do the first row
            For jj = 0 To Pts1.Count - 2
                Dim tmpP As New List(Of sPoint3D), t(3) As Double
                t(0) = tFrm : t(1) = tFrm : t(2) = tFrm : t(3) = tFrm
                tmpP.Add(Pts1(jj))
                tmpP.Add(Pts1(jj + 1))
                tmpP.Add(Pts2(jj + 1))
                tmpP.Add(Pts2(jj))
                Dim tArea As New cSapArea(tmpP, t, "", eStandardMatUsage.Column, "Column")
                ' Points are built relative to the origin, so each area is moved by X0, Y0 and
                ' RefZLevel before it is added.
                tArea.Move(Me.X0, Me.Y0, Me.RefZLevel)
                OutShells.Add(tArea)
            Next
            'do the second row
            For jj = 0 To Pts1.Count - 2
                Dim tmpP As New List(Of sPoint3D), t(3) As Double
                t(0) = tFrm : t(1) = tFrm : t(2) = tFrm : t(3) = tFrm
                tmpP.Add(Pts2(jj))
                tmpP.Add(Pts2(jj + 1))
                tmpP.Add(Pts3(jj + 1))
                tmpP.Add(Pts3(jj))
                Dim tArea As New cSapArea(tmpP, t, "", eStandardMatUsage.Column, "Column")
                tArea.Move(Me.X0, Me.Y0, Me.RefZLevel)
                OutShells.Add(tArea)
            Next
        End If
        Return OutShells
    End Function
#End Region

#Region "Properties"
''' <summary>
''' Property-grid view of a ColumnUniform. The TypeConverter attribute hands property ordering to
''' PropertyNameSorter, and edits take effect on the column immediately through Parent.
''' </summary>
<TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject
        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryDimensions As String = "Dimensions\2"
        Public Parent As ColumnUniform
        ''' <summary>
        ''' The returned sketch holds the rectangle, the H dimension line and the XS section line,
        ''' with the section mark pointing toward the observer.
        ''' </summary>
        Friend Overrides Function GetGrapicModel(ByVal UseLargeImage As Boolean) As cGraphicModel
            'Make a Graphic Model
            Dim OutV As New cGraphicModel
            Dim gRec As New cGrEntRectangle(1, 2)
            Dim gH As New cGrEntDimLine(New sPoint2D(-0.5, -1), New sPoint2D(-0.5, 1), New sPoint2D(-0.8, 0), "H")
            Dim GrSec As New cGRSymSectionLine("XS", SectionDirectionTypes.View, New sPoint2D(-0.6, 0), New sPoint2D(0.8, 0))
            GrSec.Symbol2D.EndSymb = SectionMarkTypes.Up_to_Observer
            Dim gWi As New cGrEntRectangle(2, 0, 0.6, 0.4)
            Dim gWspc As New cGrEntDimLine(New sPoint2D(1.7, 0.2), New sPoint2D(2.3, 0.2), New sPoint2D(2, 0.6), "W")
            Dim gDia As New cGrEntDimLine(New sPoint2D(1.7, -0.2), New sPoint2D(1.7, 0.2), New sPoint2D(1.5, 0), "D")
            Dim gc As New cGrEntCircleInRect(1.5, -0.5, 0.25) : gc.Filled = False
            Dim gline As New cGrEntLine(1.375, -0.5, 2.4, -0.5)
            Dim gTitle As New cGrEntTextInRect(1.8, -0.45, "XS")
            Dim TitleProps As sTextProperties = gTitle.TextProperties
            TitleProps.Color = Drawing.Color.Black
            gTitle.TextProperties = TitleProps
            OutV.GrObjects.Add(gRec, "") : OutV.GrObjects.Add(gH, "") : OutV.GrObjects.Add(GrSec, "")
            Return OutV
        End Function

        Public Sub New(ByVal inObj As ColumnUniform, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()
        End Sub

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryGeneral), cDisplayName("Name"), cDescription("Name of Column.")> _
        Public Overrides Property Name() As String
            Get
                Return Me.Parent.Name
            End Get
            Set(ByVal value As String)
                Me.Parent.Name = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False from a ShouldSerialize method tells the property grid the value never
        ''' differs from a default. The value is then not shown in bold and not serialized by a
        ''' designer.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' ReadOnly(True) makes the grid show the column type as fixed, even though the setter
        ''' would forward a value to Parent.
        ''' </summary>
        <Browsable(True), [ReadOnly](True), cCategoryAttribute(CategoryType), cDisplayName("Column Type"), cDescription("Type of Column."), TypeConverter(GetType(cEnumTypeConverter))> _
        Public Overloads Property ColumnType() As ColumnTypes
            Get
                Return Me.Parent.ColumnType
            End Get
            Set(ByVal Value As ColumnTypes)
                Me.Parent.ColumnType = Value
            End Set
        End Property
        Private Function ShouldSerializeColumnType() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' The height is edited through cCalculatorEditor and converted by cGlobalConverter. A set
        ''' value goes straight to the column without a range check.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryDimensions), cDisplayName("Total Height, H"), cDescription("Height from refernce level to bottom of Transom."), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property TotalHeight() As Double
            Get
                Return Me.Parent.TotalHeight
            End Get
            Set(ByVal value As Double)
                Me.Parent.TotalHeight = value
            End Set
        End Property
        Private Function ShouldSerializeTotalHeight() As Boolean
            Return False
        End Function
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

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

        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            ''' <summary>
            ''' Sets the order for Properties Sort In VS
            ''' </summary>
            Public Sub New()
                ' Names come from lambdas rather than string literals, so a renamed property still
                ' maps to the right entry. The order is Name, ColumnType, TotalHeight.
                Me.SortOrder = New String() _
                                {GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Name),
                                 GetPropertyName(Of cTabProperties, ColumnTypes)(Function(obj) obj.ColumnType),
                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalHeight)
                                }
            End Sub
        End Class
    End Class
#End Region

End Class
