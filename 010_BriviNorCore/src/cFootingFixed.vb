' Models a fixed footing foundation with six degree-of-freedom supports, Dir1 to Dir6, each a
' cGenSupportDOF. InitializeMeFrom either deep-copies those supports from another cFootingFixed or
' creates six Fixed supports with unit-dependent default sizes, and both Clone and the copy
' constructor go through it. WriteSelf and ReadSelf stream the base data, then the quick type and
' the six supports, in one fixed order checked by a class version. GetRestraints turns the six
' supports into restraint values for the analysis model, and UpdateImage picks an icon from them.
' The nested cTabProperties shows the supports in a property grid, hides stiffness fields that do
' not apply and refreshes the icon.
Option Explicit On

Imports BriviNor.Core.cFoundation

Imports SysXML = System.Xml
Imports SysLinq = System.Linq
Imports System.Linq.Expressions
Imports System.Drawing
Imports System.Drawing.Design
Imports System.ComponentModel
Imports SysColorTranslator = System.Drawing.ColorTranslator
Imports SysReflection = System.Reflection
Imports System.Collections.Generic
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.NewMath
Imports System.Windows.Forms
Imports CSINAUtil

''' <summary>
''' A specific implementation of a foundation class, a fixed footing.
''' </summary>
<cClassID("4a6d609e-9fb4-4b70-9cf0-cubef8deb0f3")>
<TypeConverter(GetType(cFoundation.PropertyNameSorter))>
Public Class cFootingFixed
    Inherits cFoundation

    ''' <summary>
    ''' WriteSelf writes this value. ReadSelf accepts stored versions from 1 up to this value and
    ''' rejects anything outside that range with BadFileFormat before it reads any other data.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

    'New Class members:
    Protected m_QuickData As ePipeSuppDOFQuickTypes
    ''' <summary>
    ''' Supports for the six degrees of freedom, kept in a fixed order. The grid shows Dir1 to Dir3
    ''' as the translational entries and Dir4 to Dir6 as the rotational ones. GetRestraints, the
    ''' streaming methods and UpdateImage all take them in this same Dir1 to Dir6 order. Most
    ''' members use these fields without a null check, so each must be set before those members run.
    ''' </summary>
    Protected m_Dir1 As cGenSupportDOF
    Protected m_Dir2 As cGenSupportDOF
    Protected m_Dir3 As cGenSupportDOF
    Protected m_Dir4 As cGenSupportDOF
    Protected m_Dir5 As cGenSupportDOF
    Protected m_Dir6 As cGenSupportDOF

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()
        ' MyClass.New chains to this class's Boolean constructor with True, so a
        ' default-constructed footing always gets the base Initialize call.
        MyClass.New(True)
    End Sub

    ''' <summary>
    ''' Alternate constructor.
    ''' </summary>
    Public Sub New(DoInitialize As Boolean)
        ' Initialize is called here only when DoInitialize is True. With False, this constructor
        ' adds nothing after the base constructor.
        MyBase.New(False)

        If DoInitialize Then
            MyBase.Initialize()
        End If

    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    Public Sub New(value As cFootingFixed)
        ' MyClass runs this class's InitializeMeFrom even when the object is of a derived type, so
        ' the six supports are deep-copied from value. A Nothing value takes the default branch of
        ' InitializeMeFrom instead.
        MyBase.New(False)

        MyClass.InitializeMeFrom(value)

    End Sub

    ''' <summary>
    ''' Alternate constructor.
    ''' </summary>
    '''  <param name="inName">Name of the Classification</param>
    '''  <param name="inLengthX">Length of the footing in the X-Dimension.</param>
    '''  <param name="inLengthY">Length of the footing in the Y-Dimension.</param>
    '''  <param name="inThickness">Height of the footing.</param>
    '''  <param name="inX0">X location of the node at the centroid of the foundation.</param>
    '''  <param name="inY0">Y location of the node at the centroid of the foundation.</param>
    '''  <param name="inZ0">Z location of the node at the centroid of the foundation.</param>
    Public Sub New(inName As String, inLengthX As Double, inLengthY As Double, inThickness As Double, inX0 As Double, inY0 As Double, inZ0 As Double)
        ' Uses the parameterless base constructor, then overwrites the name, plan sizes, thickness
        ' and centroid with the given values. The footing type is forced to Fixed whatever the
        ' base constructor left in it.
        MyBase.New()
        Me.Name = inName
        m_LengthLx = inLengthX
        m_LengthLy = inLengthY
        m_Thickness = inThickness
        m_X0 = inX0
        m_Y0 = inY0
        m_Z0 = inZ0
        m_FootingType = ePierFoundationTypes.Fixed


    End Sub

    ''' <summary>
    ''' Initialize Me from a provided value.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        ' Stays True unless inValue is a cFootingFixed. For Nothing or any other cModelBase type,
        ' the defaults in the block below are applied after the base copy.
        Dim newInitValues As Boolean = True
        ' The base copy runs first. When inValue is not a cFootingFixed, the default block then
        ' overwrites the footing type and sizes that the base may have copied.
        Call MyBase.InitializeMeFrom(inValue)

        If inValue IsNot Nothing Then
            Dim Val As cFootingFixed = TryCast(inValue, cFootingFixed)
            If Val IsNot Nothing Then
                newInitValues = False
                m_QuickData = Val.m_QuickData
                ' Each support is cloned rather than shared, so editing a copy's supports leaves
                ' the source untouched. A support that is Nothing on the source leaves this
                ' object's field as it was.
                If Val.m_Dir1 IsNot Nothing Then
                    m_Dir1 = TryCast(Val.m_Dir1.Clone(), cGenSupportDOF)
                End If
                If Val.m_Dir2 IsNot Nothing Then
                    m_Dir2 = TryCast(Val.m_Dir2.Clone(), cGenSupportDOF)
                End If
                If Val.m_Dir3 IsNot Nothing Then
                    m_Dir3 = TryCast(Val.m_Dir3.Clone(), cGenSupportDOF)
                End If
                If Val.m_Dir4 IsNot Nothing Then
                    m_Dir4 = TryCast(Val.m_Dir4.Clone(), cGenSupportDOF)
                End If
                If Val.m_Dir5 IsNot Nothing Then
                    m_Dir5 = TryCast(Val.m_Dir5.Clone(), cGenSupportDOF)
                End If
                If Val.m_Dir6 IsNot Nothing Then
                    m_Dir6 = TryCast(Val.m_Dir6.Clone(), cGenSupportDOF)
                End If
            End If
        End If

        ' Default branch: six Fixed supports, footing type Fixed, and sizes chosen by the database
        ' length unit. m_QuickData is not assigned here.
        If newInitValues Then
            'Initialize here.
            m_Dir1 = New cGenSupportDOF(ePipeSuppDOFQuickTypes.Fixed)
            m_Dir2 = New cGenSupportDOF(ePipeSuppDOFQuickTypes.Fixed)
            m_Dir3 = New cGenSupportDOF(ePipeSuppDOFQuickTypes.Fixed)
            m_Dir4 = New cGenSupportDOF(ePipeSuppDOFQuickTypes.Fixed)
            m_Dir5 = New cGenSupportDOF(ePipeSuppDOFQuickTypes.Fixed)
            m_Dir6 = New cGenSupportDOF(ePipeSuppDOFQuickTypes.Fixed)
            ' m_FootingType is set only in this branch. A copy from another cFootingFixed keeps
            ' whatever the base copy produced.
            m_FootingType = ePierFoundationTypes.Fixed

            ' Each default is a count scaled by LengthFactor. For FT or IN, the plan sizes are 30
            ' * 12 = 360 times LengthFactor and the thickness is 5 * 12 = 60 times it. For CM, M
            ' or MM, all three are 10 times LengthFactor. A unit that matches no Case leaves the
            ' sizes as they were.
            Dim LengthFactor As Double = xApp.GetLengthFactor
            Select Case xApp.WorkUnits.DBLengthUnit
                Case eLengthUnitType.FT
                    m_LengthLx = 30 * 12 * LengthFactor
                    m_LengthLy = 30 * 12 * LengthFactor
                    m_Thickness = 5 * 12 * LengthFactor
                Case eLengthUnitType.CM
                    m_LengthLx = 10 * LengthFactor
                    m_LengthLy = 10 * LengthFactor
                    m_Thickness = 10 * LengthFactor
                Case eLengthUnitType.M
                    m_LengthLx = 10 * LengthFactor
                    m_LengthLy = 10 * LengthFactor
                    m_Thickness = 10 * LengthFactor
                Case eLengthUnitType.MM
                    m_LengthLx = 10 * LengthFactor
                    m_LengthLy = 10 * LengthFactor
                    m_Thickness = 10 * LengthFactor
                Case eLengthUnitType.IN
                    m_LengthLx = 30 * 12 * LengthFactor
                    m_LengthLy = 30 * 12 * LengthFactor
                    m_Thickness = 5 * 12 * LengthFactor
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Returns a copy of me.
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function Clone() As cModelBase
        ' Goes through the copy constructor, so the result has its own cloned supports and the
        ' same footing-level quick type.
        Return New cFootingFixed(Me)
    End Function

#Region " Properties "

    ''' <summary>
    ''' Setting this overwrites the quick type on all six supports and replaces any per-direction
    ''' choice. Reading it returns only the stored footing-level value, which can differ from the
    ''' supports once they are edited one by one. All six supports must exist when it is set.
    ''' </summary>
    <Browsable(False)> _
    Public Property QuickData() As ePipeSuppDOFQuickTypes
        Get
            Return m_QuickData
        End Get
        Set(value As ePipeSuppDOFQuickTypes)
            m_QuickData = value
            'increment all the DOF applicable properties
            m_Dir1.QuickData = value
            m_Dir2.QuickData = value
            m_Dir3.QuickData = value
            m_Dir4.QuickData = value
            m_Dir5.QuickData = value
            m_Dir6.QuickData = value
        End Set
    End Property

    ''' <summary>
    ''' Pipe Supt DOF1 Data
    ''' </summary>
    <Browsable(False)> _
    Public Property Dir1 As cGenSupportDOF
        Get
            Return m_Dir1
        End Get
        Set(value As cGenSupportDOF)
            ' Stores the reference as given, so the footing and the caller share the same support
            ' object afterwards. Dir2 to Dir6 behave the same way.
            m_Dir1 = value
        End Set
    End Property

    ''' <summary>
    ''' Pipe Supt DOF2 Data
    ''' </summary>
    <Browsable(False)> _
    Public Property Dir2 As cGenSupportDOF
        Get
            Return m_Dir2
        End Get
        Set(value As cGenSupportDOF)
            m_Dir2 = value
        End Set
    End Property

    ''' <summary>
    ''' Pipe Supt DOF3 Data
    ''' </summary>
    <Browsable(False)> _
    Public Property Dir3 As cGenSupportDOF
        Get
            Return m_Dir3
        End Get
        Set(value As cGenSupportDOF)
            m_Dir3 = value
        End Set
    End Property

    ''' <summary>
    ''' Pipe Supt DOF4 Data
    ''' </summary>
    <Browsable(False)> _
    Public Property Dir4 As cGenSupportDOF
        Get
            Return m_Dir4
        End Get
        Set(value As cGenSupportDOF)
            m_Dir4 = value
        End Set
    End Property

    ''' <summary>
    ''' Pipe Supt DOF5 Data
    ''' </summary>
    <Browsable(False)> _
    Public Property Dir5 As cGenSupportDOF
        Get
            Return m_Dir5
        End Get
        Set(value As cGenSupportDOF)
            m_Dir5 = value
        End Set
    End Property

    ''' <summary>
    ''' Pipe Supt DOF6 Data
    ''' </summary>
    <Browsable(False)> _
    Public Property Dir6 As cGenSupportDOF
        Get
            Return m_Dir6
        End Get
        Set(value As cGenSupportDOF)
            m_Dir6 = value
        End Set
    End Property

#End Region

#Region "Streaming"

    ''' <summary>
    ''' Reads Me from the stream
    ''' </summary>
    ''' <param name="stream">Stream to read data from.</param>
    ''' <remarks></remarks>
    Protected Overrides Sub ReadSelf(stream As IStreamRead)

        ' A null stream is rejected before ReadStart, so nothing is consumed from any stream in
        ' that case.
        If stream Is Nothing Then Throw New cException(cException.eType.NullArgument)
        Dim reader As IStreamRead = stream

        reader.ReadStart()

        Dim tmpVer As Integer
        ' The version is the first value after the block start, matching what WriteSelf writes
        ' straight after WriteStart.
        reader.Read("s_ClassVersion", tmpVer)
        ' Example: a stored 3 (newer than this class) or a stored 0 raises BadFileFormat, and the
        ' base data is never read.
        If tmpVer <= 0 OrElse tmpVer > s_ClassVersion Then Throw New cException(cException.eType.BadFileFormat)

        ' While s_ClassVersion is 2, the Else branch cannot be reached. When the version is
        ' raised, add a branch here for the new layout.
        If tmpVer <= 2 Then
            ' Version 1 holds only the base data, so m_QuickData and m_Dir1 to m_Dir6 keep the
            ' values set when the object was constructed. Version 2 adds them after the base data.
            MyBase.ReadSelf(stream)
            If tmpVer >= 2 Then
                ' The footing-level quick type comes before the six supports, and each support is
                ' then read as six values in a fixed order. The key QuickData appears seven times
                ' in a version 2 stream, so the reader gets the right value only if this order
                ' matches WriteSelf exactly.
                reader.Read("QuickData", m_QuickData)
                ' The loop writes into the existing support objects, so all six must already
                ' exist. A version 2 stream replaces their contents but keeps the same objects.
                For Each lDir As cGenSupportDOF In {m_Dir1, m_Dir2, m_Dir3, m_Dir4, m_Dir5, m_Dir6}
                    reader.Read("QuickData", lDir.QuickData) : reader.Read("FrictionCoeff", lDir.FrictionCoeff) : reader.Read("Gap", lDir.Gap)
                    reader.Read("StiffnessType", lDir.StiffnessType) : reader.Read("Stiffness", lDir.Stiffness) : reader.Read("Damping", lDir.Damping)
                Next
            End If
        Else
            Throw New cException(cException.eType.BadFileFormat)
        End If

        ' Closes the block opened by ReadStart. It is reached only after the version check and all
        ' reads have succeeded.
        reader.ReadEnd()

    End Sub

    ''' <summary>
    ''' Writes Me to the stream
    ''' </summary>
    ''' <param name="stream">Stream to write data to.</param>
    ''' <remarks></remarks>
    Protected Overrides Sub WriteSelf(stream As IStreamWrite)

        ' A null stream is rejected before WriteStart, so no partial block is written.
        If stream Is Nothing Then Throw New cException(cException.eType.NullArgument)
        ' The type name opens the block and the version follows it. ReadSelf expects exactly
        ' this order: start, version, base data, quick type and the six directions, end.
        Call stream.WriteStart(Me.GetType.ToString)

        ' Always writes the current version, so every stream written here carries the quick type
        ' and all six supports.
        Call stream.Write("s_ClassVersion", s_ClassVersion)

        Dim writer As IStreamWrite = stream
        ' Base data goes between the version and the supports, the same place ReadSelf reads it.
        MyBase.WriteSelf(stream)
        writer.Write("QuickData", m_QuickData)
        ' Each support writes QuickData, FrictionCoeff, Gap, StiffnessType, Stiffness and Damping,
        ' in that order. Adding a field means adding it at the same position in ReadSelf and
        ' raising s_ClassVersion, so that older streams are still read by the version check.
        For Each lDir As cGenSupportDOF In {m_Dir1, m_Dir2, m_Dir3, m_Dir4, m_Dir5, m_Dir6}
            writer.Write("QuickData", lDir.QuickData) : writer.Write("FrictionCoeff", lDir.FrictionCoeff) : writer.Write("Gap", lDir.Gap)
            writer.Write("StiffnessType", lDir.StiffnessType) : writer.Write("Stiffness", lDir.Stiffness) : writer.Write("Damping", lDir.Damping)
        Next
        ' Closes the block opened by WriteStart with the runtime type name.
        writer.WriteEnd()

    End Sub

#End Region

    ''' <summary>
    ''' Returns the mesh geometry for the entity
    ''' </summary>
    ''' <param name="inDS"></param>
    Public Overrides Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
        ' The footing contributes no mesh entities of its own. The new collection is returned
        ' without anything added to it.
        Dim lGMEnts As New cGMEntities(0)
        Return lGMEnts
    End Function

    ''' <summary>
    ''' Returns the restraint - in SAP global coordinates - at the connection point of the foundation.
    ''' </summary>
    ''' <param name="inOpts"></param>
    ''' <param name="inMod"></param>
    ''' <returns></returns>
    Public Overrides Function GetRestraints(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPRestraints
        ' Builds a single restraint at the footing centroid (m_X0, m_Y0, m_Z0). Its six values
        ' come from the supports' GetRestraintValue, taken in Dir1 to Dir6 order.
        Dim lCol As New cSAPRestraints
        Dim lArr(5) As Double
        lArr(0) = m_Dir1.GetRestraintValue
        lArr(1) = m_Dir2.GetRestraintValue
        lArr(2) = m_Dir3.GetRestraintValue
        lArr(3) = m_Dir4.GetRestraintValue
        lArr(4) = m_Dir5.GetRestraintValue
        lArr(5) = m_Dir6.GetRestraintValue
        Dim lNewRest As New cSAPRestraint(m_X0, m_Y0, m_Z0, lArr(0), lArr(1), lArr(2), lArr(3), lArr(4), lArr(5))
        lCol.Add(lNewRest)
        Return lCol
    End Function

    ''' <summary>
    ''' Returns the restraint - in SAP global coordinates - at the connection point of the foundation.
    ''' </summary>
    ''' <param name="inOpts"></param>
    ''' <param name="inMod"></param>
    ''' <returns></returns>
    Public Overloads Function GetRestraints(inOpts As sSAPMeshOptions, inMod As cSapModel, inPts As List(Of sPoint3D)) As cSAPRestraints
        ' Computes the same six values as the single-point overload, once, and repeats them for
        ' every point in inPts. The result holds one restraint per point, placed at that point
        ' rather than at the centroid. An empty list gives an empty collection.
        Dim lCol As New cSAPRestraints
        Dim lArr(5) As Double
        lArr(0) = m_Dir1.GetRestraintValue
        lArr(1) = m_Dir2.GetRestraintValue
        lArr(2) = m_Dir3.GetRestraintValue
        lArr(3) = m_Dir4.GetRestraintValue
        lArr(4) = m_Dir5.GetRestraintValue
        lArr(5) = m_Dir6.GetRestraintValue
        For p As Integer = 0 To inPts.Count - 1
            lCol.Add(New cSAPRestraint(inPts(p).X, inPts(p).Y, inPts(p).Z, lArr(0), lArr(1), lArr(2), lArr(3), lArr(4), lArr(5)))
        Next
        Return lCol
    End Function

    ''' <summary>
    ''' Sets the Image Name Property
    ''' </summary>
    Public Sub UpdateImage()
        'Set the icons
        If ((m_Dir1.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir1.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir1.StiffnessType = ePipeSuppStiffnessTypes.Rigid) And
(m_Dir2.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir2.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir2.StiffnessType = ePipeSuppStiffnessTypes.Rigid) And
(m_Dir3.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir3.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir3.StiffnessType = ePipeSuppStiffnessTypes.Rigid) And
(m_Dir4.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir4.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir4.StiffnessType = ePipeSuppStiffnessTypes.Rigid) And
(m_Dir5.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir5.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir5.StiffnessType = ePipeSuppStiffnessTypes.Rigid) And
(m_Dir6.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir6.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir6.StiffnessType = ePipeSuppStiffnessTypes.Rigid)) Then
            ' In these conditions And binds tighter than Or, so each bracketed term means Fixed,
            ' or PartialRestaint with Rigid stiffness; call such a support rigid. This first
            ' branch needs all six rigid. The operators do not short-circuit, so every support is
            ' read and all six must exist.
            ImageName = "Joint_Fixed"
        ElseIf (m_Dir1.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir2.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir3.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir4.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir5.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir6.QuickData = ePipeSuppDOFQuickTypes.Free) Then
            ' All six Free gives the free icon. A mix that fits none of the branches below also
            ' ends with Joint_Free.
            ImageName = "Joint_Free"
        ElseIf ((m_Dir1.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir1.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir1.StiffnessType = ePipeSuppStiffnessTypes.Rigid) And
(m_Dir2.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir2.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir2.StiffnessType = ePipeSuppStiffnessTypes.Rigid) And
(m_Dir3.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir3.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir3.StiffnessType = ePipeSuppStiffnessTypes.Rigid) And
m_Dir4.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir5.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir6.QuickData = ePipeSuppDOFQuickTypes.Free) Then
            ' Hinge: Dir1 to Dir3 all rigid and Dir4 to Dir6 all Free.
            ImageName = "Joint_Hinge"
        ElseIf ((m_Dir1.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir1.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir1.StiffnessType = ePipeSuppStiffnessTypes.Rigid Or (m_Dir2.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir2.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir2.StiffnessType = ePipeSuppStiffnessTypes.Rigid) Or (m_Dir3.QuickData = ePipeSuppDOFQuickTypes.Fixed Or m_Dir3.QuickData = ePipeSuppDOFQuickTypes.PartialRestaint And m_Dir3.StiffnessType = ePipeSuppStiffnessTypes.Rigid)) And
m_Dir4.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir5.QuickData = ePipeSuppDOFQuickTypes.Free And
m_Dir6.QuickData = ePipeSuppDOFQuickTypes.Free) Then
            ' Roller: at least one of Dir1 to Dir3 rigid and Dir4 to Dir6 all Free. The hinge
            ' branch already took the case of all three rigid, so this branch is reached with one
            ' or two rigid. Example: Dir1 Fixed, Dir2 and Dir3 Free, and Dir4 to Dir6 Free gives
            ' Joint_Roller.
            ImageName = "Joint_Roller"
        Else
            ' Reached, for example, with Dir4 Fixed and Dir1 Free. That is not all rigid and not
            ' all Free, and it fails both the hinge and the roller tests because Dir4 is not Free.
            ImageName = "Joint_Free"
        End If
    End Sub

#Region "Property Grid"

    ''' <summary>
    ''' Special objects to be displayed in the property grid.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Builds a new list with one tab wrapping this footing on every read. Each call
            ' therefore gets a fresh cTabProperties, whose constructor recomputes its browsable
            ' state. The setter stores nothing.
            Dim lSubObjs As New List(Of cSubProperyObject)
            lSubObjs.Add(New cTabProperties(Me, "Properties"))
            Return lSubObjs
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property

    ''' <summary>
    ''' This class is used for controlling how the property grid is sorted based on Category
    ''' </summary>
    Public Shadows Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        ''' <summary>
        ''' Sets an empty sort order. The class-level TypeConverter attribute names cFootingFixed's
        ''' base sorter, cFoundation.PropertyNameSorter, explicitly rather than this nested class.
        ''' </summary>
        Public Sub New()
            MyBase.SortOrder = New String() {}
        End Sub

    End Class

    Public Shadows Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Reports cFootingFixed as the owning type to the base attribute class. The category,
        ''' display-name and user-table attributes below do the same.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFootingFixed)
            End Get
        End Property

    End Class

    Public Shadows Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Public Sub New(CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFootingFixed)
            End Get
        End Property

        ''' <summary>
        ''' Return the category attribute
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                ' Passes the stored category and the full name of cFootingFixed to cI18N.GT and
                ' returns whatever that call gives back.
                Return cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property

    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase

        Public Sub New(DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFootingFixed)
            End Get
        End Property

    End Class

    Public Shadows Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFootingFixed)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The grid object for one tab. Every property reads and writes straight through Parent, so
    ''' grid edits change the footing itself, with no copy or commit step. Its TypeConverter points
    ''' to the nested PropertyNameSorter, which fixes the display order.
    ''' </summary>
    <TypeConverterAttribute(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject

        ''' <summary>
        ''' General plus one category per DOF keeps each DOF's three entries together. The text
        ''' after each backslash is part of the string handed to cCategoryAttribute and is kept as
        ''' it stands.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\7"
        Protected Const CategoryDOF1 As String = "DOF 1\6"
        Protected Const CategoryDOF2 As String = "DOF 2\5"
        Protected Const CategoryDOF3 As String = "DOF 3\4"
        Protected Const CategoryDOF4 As String = "DOF 4\3"
        Protected Const CategoryDOF5 As String = "DOF 5\2"
        Protected Const CategoryDOF6 As String = "DOF 6\1"

        Private _Parent As cFootingFixed
        <Browsable(False)> _
        Public Property Parent As cFootingFixed
            Get
                Return _Parent
            End Get
            Set(value As cFootingFixed)
                _Parent = value
            End Set
        End Property

        Public Sub New(inObj As cFootingFixed, inCap As String)

            ' Parent must be set before UpdateBrowsableProperties, because that method reads the
            ' supports through Parent and calls Parent.UpdateImage.
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()

        End Sub

        ''' <summary>
        ''' Browsable(False) hides this entry from the grid. Reads and writes still pass through to
        ''' the footing's DisplayColor.
        ''' </summary>
        <Browsable(False)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Color")> _
        <cModelNamed.cDescriptionAttribute("Display Color.")> _
        <cModelNamed.cCategoryAttribute(CategoryGeneral)> _
        Public Property DisplayColor As Color
            Get
                Return Parent.DisplayColor
            End Get
            Set(value As Color)
                Parent.DisplayColor = value
            End Set
        End Property
        ''' <summary>
        ''' A ShouldSerialize method that returns False tells the component model the value is not
        ''' to be persisted. The grid then does not show it in bold, and designer serialization
        ''' skips it. Every ShouldSerialize method below works the same way.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Quick Setup For Support Data")> _
        <cModelNamed.cDescriptionAttribute("Appropriate default values for various support elements can be " & _
         "set quickly by using the options in this list.")> _
        <cModelNamed.cCategoryAttribute(CategoryGeneral)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property QuickData() As ePipeSuppDOFQuickTypes
            Get
                Return Parent.QuickData
            End Get
            Set(value As ePipeSuppDOFQuickTypes)
                ' Goes through the footing's QuickData setter, which pushes the value to all six
                ' supports at once.
                Parent.QuickData = value
            End Set
        End Property


        Private Function ShouldSerializeQuickData() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Quick Data Setup")> _
        <cModelNamed.cDescriptionAttribute("Appropriate default values for various support elements can be " & _
         "set quickly by using the options in this list.")> _
         <cModelNamed.cCategoryAttribute(CategoryDOF1)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property TransQuickData1() As ePipeSuppDOFQuickTypes
            Get
                Return Parent.Dir1.QuickData
            End Get
            Set(value As ePipeSuppDOFQuickTypes)
                Parent.Dir1.QuickData = value
                ' Changing the quick type always resets the stiffness type to LinearSpring. This
                ' must happen before SetBrowsableTransStiffness1, which reads it. Example:
                ' choosing PartialRestaint shows Stiffness Type as LinearSpring and, since that is
                ' not Rigid, also shows Stiffness Value; choosing Fixed or Free hides both.
                Parent.Dir1.StiffnessType = ePipeSuppStiffnessTypes.LinearSpring
                SetBrowsableTransStiffness1()
            End Set
        End Property

        Private Function ShouldSerializeTransQuickData1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Type")> _
        <cModelNamed.cDescriptionAttribute("Select the type of stiffness value to be specified. ")> _
        <cModelNamed.cCategoryAttribute(CategoryDOF1)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property TransStiffnessType1() As ePipeSuppStiffnessTypes
            Get
                Return Parent.Dir1.StiffnessType
            End Get
            Set(value As ePipeSuppStiffnessTypes)
                Parent.Dir1.StiffnessType = value
                ' Visibility is refreshed after the value is stored, so switching to Rigid hides
                ' Stiffness Value at once, and any other type shows it again.
                SetBrowsableTransStiffness1()
            End Set
        End Property

        Private Function ShouldSerializeTransStiffnessType1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Value")> _
        <cModelNamed.cDescriptionAttribute("Stiffness value for linear analysis.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverterAttribute(GetType(cGlobalConverter))> _
        <cModelNamed.cCategoryAttribute(CategoryDOF1)> _
        Public Property TransStiffness1 As Double
            Get
                Return Parent.Dir1.Stiffness
            End Get
            Set(value As Double)
                ' The value shows in the grid only while the quick type is neither Fixed nor Free
                ' and the stiffness type is not Rigid.
                Parent.Dir1.Stiffness = value
            End Set
        End Property

        Private Function ShouldSerializeTransStiffness1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Quick Data Setup ")> _
        <cModelNamed.cDescriptionAttribute("Appropriate default values for various support elements can be " & _
         "set quickly by using the options in this list.")> _
         <cModelNamed.cCategoryAttribute(CategoryDOF2)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property TransQuickData2() As ePipeSuppDOFQuickTypes
            Get
                Return Parent.Dir2.QuickData
            End Get
            Set(value As ePipeSuppDOFQuickTypes)
                Parent.Dir2.QuickData = value
                ' Same reset before the refresh as TransQuickData1, applied to Dir2.
                Parent.Dir2.StiffnessType = ePipeSuppStiffnessTypes.LinearSpring
                SetBrowsableTransStiffness2()
            End Set
        End Property

        Private Function ShouldSerializeTransQuickData2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Type ")> _
        <cModelNamed.cDescriptionAttribute("Select the type of stiffness value to be specified. ")> _
        <cModelNamed.cCategoryAttribute(CategoryDOF2)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property TransStiffnessType2() As ePipeSuppStiffnessTypes
            Get
                Return Parent.Dir2.StiffnessType
            End Get
            Set(value As ePipeSuppStiffnessTypes)
                Parent.Dir2.StiffnessType = value
                SetBrowsableTransStiffness2()
            End Set
        End Property

        Private Function ShouldSerializeTransStiffnessType2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Value")> _
        <cModelNamed.cDescriptionAttribute("Stiffness value for linear analysis.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverterAttribute(GetType(cGlobalConverter))> _
        <cModelNamed.cCategoryAttribute(CategoryDOF2)> _
        Public Property TransStiffness2 As Double
            Get
                Return Parent.Dir2.Stiffness
            End Get
            Set(value As Double)
                Parent.Dir2.Stiffness = value
            End Set
        End Property

        Private Function ShouldSerializeTransStiffness2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Quick Data Setup  ")> _
        <cModelNamed.cDescriptionAttribute("Appropriate default values for various support elements can be " & _
         "set quickly by using the options in this list.")> _
         <cModelNamed.cCategoryAttribute(CategoryDOF3)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property TransQuickData3() As ePipeSuppDOFQuickTypes
            Get
                Return Parent.Dir3.QuickData
            End Get
            Set(value As ePipeSuppDOFQuickTypes)
                Parent.Dir3.QuickData = value
                ' Same reset before the refresh, applied to Dir3.
                Parent.Dir3.StiffnessType = ePipeSuppStiffnessTypes.LinearSpring
                SetBrowsableTransStiffness3()
            End Set
        End Property

        Private Function ShouldSerializeTransQuickData3() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Type  ")> _
        <cModelNamed.cDescriptionAttribute("Select the type of stiffness value to be specified. ")> _
        <cModelNamed.cCategoryAttribute(CategoryDOF3)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property TransStiffnessType3() As ePipeSuppStiffnessTypes
            Get
                Return Parent.Dir3.StiffnessType
            End Get
            Set(value As ePipeSuppStiffnessTypes)
                Parent.Dir3.StiffnessType = value
                SetBrowsableTransStiffness3()
            End Set
        End Property

        Private Function ShouldSerializeTransStiffnessType3() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Value")> _
        <cModelNamed.cDescriptionAttribute("Stiffness value for linear analysis.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverterAttribute(GetType(cGlobalConverter))> _
        <cModelNamed.cCategoryAttribute(CategoryDOF3)> _
        Public Property TransStiffness3 As Double
            Get
                Return Parent.Dir3.Stiffness
            End Get
            Set(value As Double)
                Parent.Dir3.Stiffness = value
            End Set
        End Property

        Private Function ShouldSerializeTransStiffness3() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Quick Data Setup    ")> _
        <cModelNamed.cDescriptionAttribute("Appropriate default values for various support elements can be " & _
         "set quickly by using the options in this list.")> _
         <cModelNamed.cCategoryAttribute(CategoryDOF4)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property RotQuickData1() As ePipeSuppDOFQuickTypes
            Get
                ' The rotational entries are numbered from 1 but map to Dir4, Dir5 and Dir6, so
                ' RotQuickData1 edits Dir4.
                Return Parent.Dir4.QuickData
            End Get
            Set(value As ePipeSuppDOFQuickTypes)
                Parent.Dir4.QuickData = value
                ' Same reset to LinearSpring before the refresh, applied to Dir4.
                Parent.Dir4.StiffnessType = ePipeSuppStiffnessTypes.LinearSpring
                SetBrowsableRotStiffness1()
            End Set
        End Property

        Private Function ShouldSerializeRotQuickData1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Type")> _
        <cModelNamed.cDescriptionAttribute("Select the type of Stiffness value to be specified. ")> _
        <cModelNamed.cCategoryAttribute(CategoryDOF4)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property RotStiffnessType1() As ePipeSuppStiffnessTypes
            Get
                Return Parent.Dir4.StiffnessType
            End Get
            Set(value As ePipeSuppStiffnessTypes)
                Parent.Dir4.StiffnessType = value
                SetBrowsableRotStiffness1()
            End Set
        End Property

        Private Function ShouldSerializeRotStiffnessType1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Value")> _
        <cModelNamed.cDescriptionAttribute("Stiffness value for linear analysis.")> _
         <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverterAttribute(GetType(cGlobalConverter))> _
         <cModelNamed.cCategoryAttribute(CategoryDOF4)> _
        Public Property RotStiffness1 As Double
            Get
                Return Parent.Dir4.Stiffness
            End Get
            Set(value As Double)
                Parent.Dir4.Stiffness = value
            End Set
        End Property

        Private Function ShouldSerializeRotStiffness1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Quick Data Setup     ")> _
        <cModelNamed.cDescriptionAttribute("Appropriate default values for various support elements can be " & _
         "set quickly by using the options in this list.")> _
         <cModelNamed.cCategoryAttribute(CategoryDOF5)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property RotQuickData2() As ePipeSuppDOFQuickTypes
            Get
                Return Parent.Dir5.QuickData
            End Get
            Set(value As ePipeSuppDOFQuickTypes)
                Parent.Dir5.QuickData = value
                ' Same reset before the refresh, applied to Dir5.
                Parent.Dir5.StiffnessType = ePipeSuppStiffnessTypes.LinearSpring
                SetBrowsableRotStiffness2()
            End Set
        End Property

        Private Function ShouldSerializeRotQuickData2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Type ")> _
        <cModelNamed.cDescriptionAttribute("Select the type of Stiffness value to be specified. ")> _
        <cModelNamed.cCategoryAttribute(CategoryDOF5)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property RotStiffnessType2() As ePipeSuppStiffnessTypes
            Get
                Return Parent.Dir5.StiffnessType
            End Get
            Set(value As ePipeSuppStiffnessTypes)
                Parent.Dir5.StiffnessType = value
                SetBrowsableRotStiffness2()
            End Set
        End Property

        Private Function ShouldSerializeRotStiffnessType2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Value")> _
        <cModelNamed.cDescriptionAttribute("Stiffness value for linear analysis.")> _
         <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverterAttribute(GetType(cGlobalConverter))> _
         <cModelNamed.cCategoryAttribute(CategoryDOF5)> _
        Public Property RotStiffness2 As Double
            Get
                Return Parent.Dir5.Stiffness
            End Get
            Set(value As Double)
                Parent.Dir5.Stiffness = value
            End Set
        End Property

        Private Function ShouldSerializeRotStiffness2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Quick Data Setup      ")> _
        <cModelNamed.cDescriptionAttribute("Appropriate default values for various support elements can be " & _
         "set quickly by using the options in this list.")> _
         <cModelNamed.cCategoryAttribute(CategoryDOF6)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property RotQuickData3() As ePipeSuppDOFQuickTypes
            Get
                Return Parent.Dir6.QuickData
            End Get
            Set(value As ePipeSuppDOFQuickTypes)
                Parent.Dir6.QuickData = value
                ' Same reset before the refresh, applied to Dir6.
                Parent.Dir6.StiffnessType = ePipeSuppStiffnessTypes.LinearSpring
                SetBrowsableRotStiffness3()
            End Set
        End Property

        Private Function ShouldSerializeRotQuickData3() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cDisplayNameAttribute("Stiffness Type  ")> _
        <cModelNamed.cDescriptionAttribute("Select the type of Stiffness value to be specified. ")> _
         <cModelNamed.cCategoryAttribute(CategoryDOF6)> _
        <TypeConverterAttribute(GetType(cEnumTypeConverter))> _
        Public Property RotStiffnessType3() As ePipeSuppStiffnessTypes
            Get
                Return Parent.Dir6.StiffnessType
            End Get
            Set(value As ePipeSuppStiffnessTypes)
                Parent.Dir6.StiffnessType = value
                SetBrowsableRotStiffness3()
            End Set
        End Property

        Private Function ShouldSerializeRotStiffnessType3() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
         <cDisplayNameAttribute("Stiffness Value")> _
        <cModelNamed.cDescriptionAttribute("Stiffness value for linear analysis.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverterAttribute(GetType(cGlobalConverter))> _
         <cModelNamed.cCategoryAttribute(CategoryDOF6)> _
        Public Property RotStiffness3 As Double
            Get
                Return Parent.Dir6.Stiffness
            End Get
            Set(value As Double)
                Parent.Dir6.Stiffness = value
            End Set
        End Property


        Private Function ShouldSerializeRotStiffness3() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Visibility rule shared by all six helpers. Fixed or Free hides both stiffness fields.
        ''' Any other quick type shows the stiffness type, and shows the value too unless the type
        ''' is Rigid. SetBrowsable receives the property names as strings, so these strings must
        ''' match the property names exactly.
        ''' </summary>
        Private Sub SetBrowsableTransStiffness1()
            Select Case TransQuickData1
                Case ePipeSuppDOFQuickTypes.Fixed, ePipeSuppDOFQuickTypes.Free
                    Call SetBrowsable("TransStiffness1", False)
                    Call SetBrowsable("TransStiffnessType1", False)
                Case Else
                    Call SetBrowsable("TransStiffnessType1", True)
                    Select Case TransStiffnessType1
                        Case ePipeSuppStiffnessTypes.Rigid
                            Call SetBrowsable("TransStiffness1", False)
                        Case Else
                            Call SetBrowsable("TransStiffness1", True)
                    End Select
            End Select
        End Sub

        Private Sub SetBrowsableTransStiffness2()
            Select Case TransQuickData2
                Case ePipeSuppDOFQuickTypes.Fixed, ePipeSuppDOFQuickTypes.Free
                    Call SetBrowsable("TransStiffness2", False)
                    Call SetBrowsable("TransStiffnessType2", False)
                Case Else
                    Call SetBrowsable("TransStiffnessType2", True)
                    Select Case TransStiffnessType2
                        Case ePipeSuppStiffnessTypes.Rigid
                            Call SetBrowsable("TransStiffness2", False)
                        Case Else
                            Call SetBrowsable("TransStiffness2", True)
                    End Select
            End Select
        End Sub

        Private Sub SetBrowsableTransStiffness3()
            Select Case TransQuickData3
                Case ePipeSuppDOFQuickTypes.Fixed, ePipeSuppDOFQuickTypes.Free
                    Call SetBrowsable("TransStiffness3", False)
                    Call SetBrowsable("TransStiffnessType3", False)
                Case Else
                    Call SetBrowsable("TransStiffnessType3", True)
                    Select Case TransStiffnessType3
                        Case ePipeSuppStiffnessTypes.Rigid
                            Call SetBrowsable("TransStiffness3", False)
                        Case Else
                            Call SetBrowsable("TransStiffness3", True)
                    End Select
            End Select
        End Sub

        ''' <summary>
        ''' Same rule for the rotational support Dir4, read through RotQuickData1 and
        ''' RotStiffnessType1.
        ''' </summary>
        Private Sub SetBrowsableRotStiffness1()
            Select Case RotQuickData1
                Case ePipeSuppDOFQuickTypes.Fixed, ePipeSuppDOFQuickTypes.Free
                    Call SetBrowsable("RotStiffness1", False)
                    Call SetBrowsable("RotStiffnessType1", False)
                Case Else
                    Call SetBrowsable("RotStiffnessType1", True)
                    Select Case RotStiffnessType1
                        Case ePipeSuppStiffnessTypes.Rigid
                            Call SetBrowsable("RotStiffness1", False)
                        Case Else
                            Call SetBrowsable("RotStiffness1", True)
                    End Select
            End Select
        End Sub

        Private Sub SetBrowsableRotStiffness2()
            Select Case RotQuickData2
                Case ePipeSuppDOFQuickTypes.Fixed, ePipeSuppDOFQuickTypes.Free
                    Call SetBrowsable("RotStiffness2", False)
                    Call SetBrowsable("RotStiffnessType2", False)
                Case Else
                    Call SetBrowsable("RotStiffnessType2", True)
                    Select Case RotStiffnessType2
                        Case ePipeSuppStiffnessTypes.Rigid
                            Call SetBrowsable("RotStiffness2", False)
                        Case Else
                            Call SetBrowsable("RotStiffness2", True)
                    End Select
            End Select
        End Sub

        ''' <summary>
        ''' Same rule for Dir6, read through RotQuickData3 and RotStiffnessType3.
        ''' </summary>
        Private Sub SetBrowsableRotStiffness3()
            Select Case RotQuickData3
                Case ePipeSuppDOFQuickTypes.Fixed, ePipeSuppDOFQuickTypes.Free
                    Call SetBrowsable("RotStiffness3", False)
                    Call SetBrowsable("RotStiffnessType3", False)
                Case Else
                    Call SetBrowsable("RotStiffnessType3", True)
                    Select Case RotStiffnessType3
                        Case ePipeSuppStiffnessTypes.Rigid
                            Call SetBrowsable("RotStiffness3", False)
                        Case Else
                            Call SetBrowsable("RotStiffness3", True)
                    End Select
            End Select
        End Sub

        ''' <summary>
        ''' Hides and shows properties based on current values.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            ' The base update runs first, so the per-DOF visibility set here comes after whatever
            ' the base sets. The footing icon is recomputed last, so each time the tab is built or
            ' refreshed, the icon follows the current supports.
            MyBase.UpdateBrowsableProperties() 'Call Base

            Call SetBrowsableTransStiffness1()
            Call SetBrowsableTransStiffness2()
            Call SetBrowsableTransStiffness3()
            Call SetBrowsableRotStiffness1()
            Call SetBrowsableRotStiffness2()
            Call SetBrowsableRotStiffness3()

            'Set the icon
            Parent.UpdateImage()

        End Sub

        ''' <summary>
        ''' This class is used for tool tip 
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Public Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' Inside cTabProperties, the display-name attributes bind to this nested class, which
            ''' reports cTabProperties as the owning type. Descriptions and categories name
            ''' cModelNamed's attributes explicitly instead.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cFootingFixed.cTabProperties)
                End Get
            End Property

        End Class

        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            ''' <summary>
            ''' GetPropertyName takes each name from a lambda, so a renamed property breaks the
            ''' build instead of silently dropping out of the order. The order is color, then the
            ''' footing quick type, then quick type, stiffness type and value for each DOF from Dir1
            ''' to Dir6.
            ''' </summary>
            Public Sub New()

                ' Sort the properties in the property grid.
                MyBase.SortOrder = {GetPropertyName(Of cTabProperties, Color)(Function(obj) obj.DisplayColor),
            GetPropertyName(Of cTabProperties, ePipeSuppDOFQuickTypes)(Function(obj) obj.QuickData),
            GetPropertyName(Of cTabProperties, ePipeSuppDOFQuickTypes)(Function(obj) obj.TransQuickData1),
            GetPropertyName(Of cTabProperties, ePipeSuppStiffnessTypes)(Function(obj) obj.TransStiffnessType1),
            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TransStiffness1),
            GetPropertyName(Of cTabProperties, ePipeSuppDOFQuickTypes)(Function(obj) obj.TransQuickData2),
            GetPropertyName(Of cTabProperties, ePipeSuppStiffnessTypes)(Function(obj) obj.TransStiffnessType2),
            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TransStiffness2),
            GetPropertyName(Of cTabProperties, ePipeSuppDOFQuickTypes)(Function(obj) obj.TransQuickData3),
            GetPropertyName(Of cTabProperties, ePipeSuppStiffnessTypes)(Function(obj) obj.TransStiffnessType3),
            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TransStiffness3),
            GetPropertyName(Of cTabProperties, ePipeSuppDOFQuickTypes)(Function(obj) obj.RotQuickData1),
            GetPropertyName(Of cTabProperties, ePipeSuppStiffnessTypes)(Function(obj) obj.RotStiffnessType1),
            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.RotStiffness1),
            GetPropertyName(Of cTabProperties, ePipeSuppDOFQuickTypes)(Function(obj) obj.RotQuickData2),
            GetPropertyName(Of cTabProperties, ePipeSuppStiffnessTypes)(Function(obj) obj.RotStiffnessType2),
            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.RotStiffness2),
            GetPropertyName(Of cTabProperties, ePipeSuppDOFQuickTypes)(Function(obj) obj.RotQuickData3),
            GetPropertyName(Of cTabProperties, ePipeSuppStiffnessTypes)(Function(obj) obj.RotStiffnessType3),
            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.RotStiffness3)}
            End Sub

        End Class

    End Class
#End Region

End Class
