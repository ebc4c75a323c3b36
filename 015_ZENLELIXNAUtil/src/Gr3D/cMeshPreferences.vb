' Holds per-object meshing settings (division counts, mesh sizes, discretization, representation
' and entity enums, and a parent link) and turns swept angles into segment counts. They have two
' save paths: ReadSelf/WriteSelf on IStreamRead/IStreamWrite carry a version tag and store enums
' as names, while ReadFrom/WriteTo on cXMLrw carry no version. The same file defines an empty
' collection subclass and cGeometricModel, a graphic model that owns a cGMEntities set. The model
' returns that set as its mesh, derives 3D bounds from it and declares nested attribute classes
' tied to its own type.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Common.cXMLrw


Namespace Gr3D

    Public Class cMeshPreferences
        Inherits cObject


#Region "Variables/Constants/Properties"
        Public NPipeXSDiv As Integer
        Public NLineDiv As Integer
        ''' <summary>
        ''' Divisions for a full 360-degree turn; GetNCurveDiv scales this by the angle actually
        ''' swept.
        ''' </summary>
        Public NCurveDiv As Integer
        ''' <summary>
        ''' NSphereDivYZ counts divisions over 180 degrees while NSphereDivXY counts them over 360,
        ''' matching the divisors in their Get methods.
        ''' </summary>
        Public NSphereDivYZ As Integer
        Public NSphereDivXY As Integer
        Public MeshLevel As eMeshLevels
        Public DiscrtizationType As eObjectDiscretizationTypes
        Public RepresentationType As eObjectRepresentationTypes
        Public MeshEtityType As eMeshEnitityTypes
        Public MinMeshSize As Double
        Public MaxMeshSize As Double
        Public ParentType As String
        Public ParentID As String
        ''' <summary>
        ''' Version written by WriteSelf; ReadSelf rejects any stored version above it, so raising
        ''' it needs a matching Case in ReadSelf.
        ''' </summary>
        Private Const s_ClassVersion = 1
#End Region

#Region "Creation functions"
        Public Sub New()
            Me.New(0.0)
        End Sub

        ''' <summary>
        ''' Default mesh density: 16 pipe-section, 1 line, 32 curve and 16/32 sphere divisions,
        ''' triangles, parametric solid surfaces and mesh sizes from 12 to 48. inDef is not read,
        ''' and the parameterless constructor routes here.
        ''' </summary>
        Public Sub New(ByVal inDef As Double)
            NPipeXSDiv = 16
            NLineDiv = 1
            NCurveDiv = 32
            NSphereDivYZ = 16
            NSphereDivXY = 32
            MeshEtityType = eMeshEnitityTypes.Triangles
            DiscrtizationType = eObjectDiscretizationTypes.ParametricObjects
            RepresentationType = eObjectRepresentationTypes.SolidSurface

            MaxMeshSize = 48
            MinMeshSize = 12

        End Sub

        ''' <summary>
        ''' Copies the five counts without checks; only the entity type gets a default, so the
        ''' discretization and representation enums, mesh sizes and parent fields keep their type
        ''' defaults (zero or Nothing).
        ''' </summary>
        Public Sub New(ByVal inPipeXs As Integer, ByVal inLinDiv As Integer, ByVal inCurveDiv As Integer, ByVal inShpeherYz As Integer, ByVal inSphereXY As Integer)
            NPipeXSDiv = inPipeXs
            NLineDiv = inLinDiv
            NCurveDiv = inCurveDiv
            NSphereDivYZ = inShpeherYz
            NSphereDivXY = inSphereXY
            MeshEtityType = eMeshEnitityTypes.Triangles
        End Sub

        ''' <summary>
        ''' Scales the full-turn count by the fraction of 360 degrees swept, rounds the Double to
        ''' Integer through VB's implicit conversion (half to even), then raises it to at least 3.
        ''' With NCurveDiv 32: 90 degrees gives 8, 30 gives 2.67 rounded to 3, and 10 gives 0.89
        ''' rounded to 1 and raised to 3. Zero or negative angles also give 3, and angles above 360
        ''' give more than NCurveDiv.
        ''' </summary>
        Public Function GetNCurveDiv(ByVal inAngle As Double) As Integer
            Dim temp As Integer = NCurveDiv * (inAngle / 360)
            If temp < 3 Then temp = 3
            Return temp
        End Function

        ''' <summary>
        ''' Same rounding and floor of 3, but the fraction is of 180 degrees: NSphereDivYZ 16 gives
        ''' 8 at 90 degrees and 16 at 180.
        ''' </summary>
        Public Function GetNSphereDivYZ(ByVal inAngle As Double) As Integer
            Dim temp As Integer = NSphereDivYZ * (inAngle / 180)
            If temp < 3 Then temp = 3
            Return temp
        End Function

        ''' <summary>
        ''' Works like GetNCurveDiv over 360 degrees: NSphereDivXY 32 gives 16 at 180 degrees.
        ''' </summary>
        Public Function GetNSphereDivXY(ByVal inAngle As Double) As Integer
            Dim temp As Integer = NSphereDivXY * (inAngle / 360)
            If temp < 3 Then temp = 3
            Return temp
        End Function

        ''' <summary>
        ''' Reads each field under the same name and in the same order that WriteSelf writes it,
        ''' between ReadStart and ReadEnd.
        ''' </summary>
        Public Sub ReadSelf(ByVal stream As IStreamRead)
            If stream Is Nothing Then Throw New cException(cException.eType.NullPointerError)

            With stream
                .ReadStart()
                Dim ClassVersion As Integer
                .Read("s_ClassVersion", ClassVersion)
                ' A version of zero, below zero or above s_ClassVersion fails before any field is
                ' read, so the Case Else below is reached only if s_ClassVersion grows without a
                ' new Case.
                If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then
                    Throw New cException(cException.eType.FileContentsError)
                End If

                Select Case ClassVersion
                    Case 1
                        ' Enums are stored as names and share this string; when a name does not
                        ' parse, Enum.TryParse writes the enum's zero value into the field, and
                        ' its result is not checked.
                        Dim val As String = ""
                        .Read("NPipeXSDiv", NPipeXSDiv)
                        .Read("NLineDiv", NLineDiv)
                        .Read("NCurveDiv", NCurveDiv)
                        .Read("NSphereDivYZ", NSphereDivYZ)
                        .Read("NSphereDivXY", NSphereDivXY)
                        .Read("DiscrtizationType", val) : [Enum].TryParse(val, DiscrtizationType)
                        .Read("RepresentationType", val) : [Enum].TryParse(val, RepresentationType)
                        .Read("MeshEtityType", val) : [Enum].TryParse(val, MeshEtityType)
                        .Read("MinMeshSize", MinMeshSize)
                        .Read("MaxMeshSize", MaxMeshSize)
                        .Read("ParentType", ParentType)
                        .Read("ParentID", ParentID)

                    Case Else
                        Throw New cException(cException.eType.FileContentsError)
                End Select
                .ReadEnd()
            End With
        End Sub

        ''' <summary>
        ''' Opens with the runtime type name, then writes the version and each field in the order
        ''' ReadSelf expects, with enums written as names via ToString.
        ''' </summary>
        Public Sub WriteSelf(ByVal stream As IStreamWrite)

            If stream Is Nothing Then Throw New cException(cException.eType.NullPointerError)
            With stream
                .WriteStart(Me.GetType.ToString())
                .Write("s_ClassVersion", s_ClassVersion)
                .Write("NPipeXSDiv", NPipeXSDiv)
                .Write("NLineDiv", NLineDiv)
                .Write("NCurveDiv", NCurveDiv)
                .Write("NSphereDivYZ", NSphereDivYZ)
                .Write("NSphereDivXY", NSphereDivXY)
                .Write("DiscrtizationType", DiscrtizationType.ToString)
                .Write("RepresentationType", RepresentationType.ToString)
                .Write("MeshEtityType", MeshEtityType.ToString)
                .Write("MinMeshSize", MinMeshSize)
                .Write("MaxMeshSize", MaxMeshSize)
                .Write("ParentType", ParentType)
                .Write("ParentID", ParentID)
                .WriteEnd()
            End With
        End Sub


        ''' <summary>
        ''' XML counterpart of ReadSelf: the same names and order but no version tag, with enums
        ''' read through the generic overload. It returns True once every read completes.
        ''' </summary>
        Public Overrides Function ReadFrom(stream As cXMLrw.Reader) As Boolean
            With stream
                .Read("NPipeXSDiv", NPipeXSDiv)
                .Read("NLineDiv", NLineDiv)
                .Read("NCurveDiv", NCurveDiv)
                .Read("NSphereDivYZ", NSphereDivYZ)
                .Read("NSphereDivXY", NSphereDivXY)
                .Read(Of eObjectDiscretizationTypes)("DiscrtizationType", DiscrtizationType)
                .Read(Of eObjectRepresentationTypes)("RepresentationType", RepresentationType)
                .Read(Of eMeshEnitityTypes)("MeshEtityType", MeshEtityType)
                .Read("MinMeshSize", MinMeshSize)
                .Read("MaxMeshSize", MaxMeshSize)
                .Read("ParentType", ParentType)
                .Read("ParentID", ParentID)
            End With
            Return True
        End Function

        ''' <summary>
        ''' Must stay in step with ReadFrom, which reads these names in this order.
        ''' </summary>
        Public Overrides Function WriteTo(stream As cXMLrw.Writer) As Boolean
            With stream
                .Write("NPipeXSDiv", NPipeXSDiv)
                .Write("NLineDiv", NLineDiv)
                .Write("NCurveDiv", NCurveDiv)
                .Write("NSphereDivYZ", NSphereDivYZ)
                .Write("NSphereDivXY", NSphereDivXY)
                .Write(Of eObjectDiscretizationTypes)("DiscrtizationType", DiscrtizationType)
                .Write(Of eObjectRepresentationTypes)("RepresentationType", RepresentationType)
                .Write(Of eMeshEnitityTypes)("MeshEtityType", MeshEtityType)
                .Write("MinMeshSize", MinMeshSize)
                .Write("MaxMeshSize", MaxMeshSize)
                .Write("ParentType", ParentType)
                .Write("ParentID", ParentID)
            End With
            Return True
        End Function

#End Region


    End Class

#Region "Collection class"
    Public Class cObjDiaplayOpts
        Inherits cBaseObjectCollection


        Public Sub New()
            MyBase.New()
        End Sub

    End Class
#End Region
End Namespace

Namespace Gr3D

    ''' <summary>
    ''' Registers the type text with base type cGeometricModel, sort order 0 and default flag True,
    ''' and routes property ordering through the nested PropertyNameSorter.
    ''' </summary>
    <cGeometricModel.cClassTypeTextAttribute("Gemometric Model, Including DX Support.", GetType(cGeometricModel), 0, True)>
    <System.ComponentModel.TypeConverter(GetType(cGeometricModel.PropertyNameSorter))>
    Public Class cGeometricModel
        Inherits Gr2D.cGraphicModel

        Protected myMouseClickCount As Integer = 0
        Protected myCurrentMouseX As Double = 0
        Protected myCurrentMouseY As Double = 0

        ''' <summary>
        ''' Entity set returned by GMEntities and GetGeometicMesh and scanned by ComputeBounds3D; it
        ''' is created in InitializeMeFrom or assigned through GMEntities.
        ''' </summary>
        Protected myGMEnts As cGMEntities




#Region "Creation and Init functions"
        Public Sub New()
            Me.New(True)
        End Sub

        ''' <summary>
        ''' Passes False to the base constructor, so base initialization runs only through
        ''' Initialize and only when DoInitialize is True.
        ''' </summary>
        Public Sub New(ByVal DoInitialize As Boolean)
            MyBase.New(False)
            If DoInitialize Then MyBase.Initialize()
        End Sub
        ''' <summary>
        ''' Copy constructor: skips base initialization and builds state from value through
        ''' InitializeMeFrom.
        ''' </summary>
        Public Sub New(ByVal value As cGeometricModel)
            MyBase.New(False)
            Me.InitializeMeFrom(value)
        End Sub


        ''' <summary>
        ''' Base state is copied first. The entity set is never copied from value: a new cGMEntities
        ''' replaces it, except when value is a cColumn, which leaves myGMEnts as it was. A Nothing
        ''' value still gets a new set.
        ''' </summary>
        Protected Overrides Sub InitializeMeFrom(ByVal value As ZENLELIX.ZenvoTia.cModelBase)
            MyBase.InitializeMeFrom(value)

            Dim DoInitChildren As Boolean = True
            If Not value Is Nothing AndAlso (TypeOf value Is cColumn) Then DoInitChildren = False

            If DoInitChildren Then
                Me.myGMEnts = New cGMEntities


            End If
        End Sub


        ''' <summary>
        ''' Through the copy constructor the clone gets its own new entity set rather than sharing
        ''' this model's.
        ''' </summary>
        Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
            Return New cGeometricModel(Me)
        End Function

#End Region


        <System.ComponentModel.Browsable(False)>
        Public Property GMEntities As cGMEntities
            Get
                Return Me.myGMEnts
            End Get
            Set(ByVal value As cGMEntities)
                Me.myGMEnts = value
            End Set
        End Property

        ''' <summary>
        ''' By the ComponentModel ShouldSerialize naming convention, returning False marks
        ''' GMEntities as never needing persistence, alongside Browsable(False) hiding it.
        ''' </summary>
        Private Function ShouldSerializeGMEntities() As Boolean
            Return False
        End Function



        ''' <summary>
        ''' Returns the stored set itself; inDispSetting is not read here.
        ''' </summary>
        Public Overridable Function GetGeometicMesh(ByVal inDispSetting As cDisplaySettings) As cGMEntities
            Return myGMEnts
        End Function

        Public Overridable Function SetHighlighted(ByVal inVal As Boolean) As Boolean

        End Function
        Public Overrides Sub UpdateTreeView(ByVal inNode As System.Windows.Forms.TreeNode, Optional ByVal inAddChildren As Boolean = True)

        End Sub


        ''' <summary>
        ''' Starts from sBounds3D(0) and lets the entity set widen it. If the diagonal then exceeds
        ''' 1.7014117331926443E+38, the box is replaced by a fixed one spanning 0 to 100 on each
        ''' axis.
        ''' </summary>
        Public Overridable Function ComputeBounds3D() As sBounds3D
            Dim temp As New sBounds3D(0)
            myGMEnts.UpdateBounds(temp)
            If temp.DiagonalLength > 1.7014117331926443E+38 Then
                temp = New sBounds3D(0, 0, 0, 100, 100, 100)
            End If
            Return temp
        End Function

        ''' <summary>
        ''' The empty set means this model offers no snap points or lines unless a subclass
        ''' overrides these.
        ''' </summary>
        Public Overridable Function GetPointsForSnap() As cGMEntities
            Return New cGMEntities(0)
        End Function

        Public Overridable Function GetLinesForSnap() As cGMEntities
            Return New cGMEntities(0)
        End Function

#Region "Commonly defined classes"


        Public Class PropertyNameSorter
            Inherits ZenvoTia.cPropertyNameSorterBase
            Public Sub New()
                ' An empty SortOrder hands the base sorter no property ordering.
                MyBase.SortOrder = {}
            End Sub
        End Class

        ''' <summary>
        ''' Each nested attribute here only forwards its arguments to the ZenvoTia base and reports
        ''' cGeometricModel through MyType.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits ZenvoTia.cDescriptionAttributeBase
            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cGeometricModel)
                End Get
            End Property
        End Class

        Public Class cCategoryAttribute
            Inherits ZenvoTia.cCategoryAttributeBase
            Public Sub New(ByVal CategoryData As String)
                MyBase.New(CategoryData)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cGeometricModel)
                End Get
            End Property
        End Class

        Public Class cDisplayNameAttribute
            Inherits ZenvoTia.cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cGeometricModel)
                End Get
            End Property
        End Class


        Public Class cUserTableAttribute
            Inherits ZenvoTia.cUserTableAttributeBase
            Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
                MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cGeometricModel)
                End Get
            End Property
        End Class

        Public Class cClassTypeTextAttribute
            Inherits ZenvoTia.cClassTypeTextAttributeBase
            Public Sub New(ByVal typeText As String, Optional ByVal baseType As System.Type = Nothing, Optional ByVal sortOrder As Integer = 0, Optional ByVal isDefaultType As Boolean = False)
                MyBase.New(typeText, baseType, sortOrder, isDefaultType)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cGeometricModel)
                End Get
            End Property
        End Class

#End Region

    End Class

End Namespace
