' A straight pipe template component with its defaults, copying, versioned stream storage and the
' mesh built in its local coordinates. InitializeMeFrom either copies diameter, length and
' thickness from another pipe or fills in defaults scaled by xApp.ApproxLFactor. WriteSelf and
' ReadSelf store the same fields in the same order, guarded by a class version number.
' GetLocalMesh wraps a quad grid onto a cylinder along X, can add two end discs, and rebuilds the
' two end planes at x = 0 and x = Length each time. A nested tab object forwards property-grid
' edits to the pipe, so the grid edits the pipe's own fields and setters.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D

'Re-order properties - setup the sorter object
<System.ComponentModel.TypeConverter(GetType(cPipeStraight.PropertyNameSorter))>
<cClassID("577431ca-4f13-4c44-a93f-7d59a98e07a7")> Public Class cPipeStraight
    Inherits cTemplateComponent

    ''' <summary>
    ''' The sort order here is empty, so the component sets no ordering for its own properties. The
    ''' order the grid shows comes from the sorter inside cTabProperties.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            SortOrder = New String() {}
        End Sub
    End Class
    ''' <summary>
    ''' WriteSelf writes this value, and ReadSelf rejects any stored version that is zero, negative
    ''' or greater than it.
    ''' </summary>
    Const s_ClassVersion = 2

    Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' The base is always built with False. Initialize runs afterward only when DoInitialize is
    ''' True, so callers that fill the object themselves can skip it.
    ''' </summary>
    Sub New(DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub
    ''' <summary>
    ''' Clone uses this copy constructor. The values come from InitializeMeFrom, not from
    ''' Initialize.
    ''' </summary>
    Sub New(value As cPipeStraight)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' The base copy runs first. If inValue is a cPipeStraight, only diameter, length and thickness
    ''' are copied here. If it is Nothing or another type, defaults are set instead.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim DoInit As Boolean = True
        If Not inValue Is Nothing Then
            Dim tValue As cPipeStraight = TryCast(inValue, cPipeStraight)
            If Not tValue Is Nothing Then
                DoInit = False

                m_Diameter = tValue.m_Diameter
                m_Length = tValue.m_Length
                m_Thickness = tValue.m_Thickness
            End If
        End If

        If (DoInit) Then
            Name = eComponentPipes.PipeStraight.ToString()
            m_Image = eComponentPipes.PipeStraight.ToString()

            'Here initialize all data members to default values
            m_Diameter = 12.0 * xApp.ApproxLFactor
            m_Length = 24.0 * xApp.ApproxLFactor
            m_Thickness = 0.4 * xApp.ApproxLFactor

            ' These two are derived from thickness only when defaults are set. A later Thickness
            ' change does not update them. With ApproxLFactor = 1, t = 0.4 gives 0.8 for both.
            m_EndThickness = 2.0 * m_Thickness
            m_ThickenedLength = 2.0 * m_Thickness

            m_Category = eComponentCategories.Pipes
            ' The long mesh size defaults to 10% of length, for example 24 * 0.1 = 2.4. A later
            ' Length change does not rescale it.
            m_MeshSizeLong = m_Length * 0.1
        End If

    End Sub
    ''' <summary>
    ''' Clone returns a new independent pipe built through the copy constructor.
    ''' </summary>
    Overrides Function Clone() As cModelBase
        Return New cPipeStraight(Me)
    End Function

#Region "Internal Data Members"
    ''' <summary>
    ''' Hidden from the grid because cTabProperties exposes it. The setter ignores any value at or
    ''' below twice the thickness without raising an error. With t = 0.4, D must be above 0.8.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property Diameter As Double
        Get
            Return m_Diameter
        End Get
        Set(value As Double)
            If value > 2.0 * m_Thickness Then m_Diameter = value
        End Set
    End Property
    ''' <summary>
    ''' Length is accepted without any check, including zero or negative values. GetLocalMesh uses
    ''' it directly as the axial extent and as the x position of the second end.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property Length As Double
        Get
            Return m_Length
        End Get
        Set(value As Double)
            m_Length = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public Property Thickness As Double
        Get
            Return m_Thickness
        End Get
        Set(value As Double)
            ' Thickness is kept only between zero and half the current diameter, both excluded.
            ' With D = 12, any t above 0 and below 6 is accepted and anything else is ignored.
            If value > 0 AndAlso value < m_Diameter / 2 Then m_Thickness = value
        End Set
    End Property
    ''' <summary>
    ''' No range check is made here, whatever the tab description says. GetLocalMesh rounds the
    ''' derived circumferential count down to a multiple of 4 only when ends are closed.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Overrides Property NumMeshRadial As Integer
        Get
            Return m_NumMeshRadial
        End Get
        Set(value As Integer)
            m_NumMeshRadial = value
        End Set
    End Property
    Private m_Diameter As Double
    Private m_Length As Double
    Private m_Thickness As Double
#End Region
#Region "Save/Read"
    ''' <summary>
    ''' A Nothing stream raises mcEBADARGUMENTS. A version outside 1 to s_ClassVersion raises
    ''' mcEINVALIDARGUMENTS before any base data is read.
    ''' </summary>
    Protected Overrides Sub ReadSelf(stream As IStreamRead)

        If (stream Is Nothing) Then Throw New cException(cError.mcEBADARGUMENTS)

        With stream
            .ReadStart() 'cPipeStraight"
            Dim ClassVersion As Integer
            .Read("s_ClassVersion", ClassVersion)
            If (ClassVersion <= 0) OrElse (ClassVersion > s_ClassVersion) Then Throw New cException(cError.mcEINVALIDARGUMENTS)

            'Check version number for compatibility
            If (ClassVersion <= 2) Then
                ' Reads must mirror WriteSelf: the class version first, then the base data and (from
                ' version 2) the pipe's fields, inside one Start/End pair.
                MyBase.ReadSelf(stream)
                ' Version 1 streams hold only base data. In that case the three pipe fields keep
                ' the values they had before reading, for example the constructor defaults.
                If ClassVersion >= 2 Then
                    .Read("Diameter", m_Diameter) : .Read("Length", m_Length) : .Read("Thickness", m_Thickness)
                End If
                'other as introduced in version 1
            Else
                Throw New cException(cError.mcEINVALIDARGUMENTS)
            End If

            ' ReadEnd must close the block opened by ReadStart, matching WriteEnd in WriteSelf.
            .ReadEnd()
        End With
    End Sub

    Protected Overrides Sub WriteSelf(stream As IStreamWrite)
        If (stream Is Nothing) Then Throw New cException(cError.mcEBADARGUMENTS)

        ' Stream layout is type name, class version, base data, then fields. Changing the order or adding
        ' fields needs s_ClassVersion raised and a matching branch in ReadSelf.
        stream.WriteStart(Me.GetType().ToString())
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            ' Base data is written inside this class's block, after the version. ReadSelf calls
            ' MyBase.ReadSelf at the same point.
            MyBase.WriteSelf(stream)
            .Write("Diameter", m_Diameter) : .Write("Length", m_Length) : .Write("Thickness", m_Thickness)
            .WriteEnd()
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Builds the whole pipe surface in local coordinates, with the axis along X from 0 to
    ''' m_Length. The circumferential count comes from the diameter and the radial setting. The
    ''' axial count comes from the length and m_MeshSizeLong, with 1 and 100000 passed as limits.
    ''' </summary>
    Protected Overrides Function GetLocalMesh() As cGMEntities
        Dim gmMeshed As New cGMEntities 'the mesh in local coords
        Dim gmAll As New cGMEntities 'all mesh elements

        Dim NumCirc As Integer = GetAngularMeshNumber(m_Diameter, m_NumMeshRadial)
        Dim NumLong As Integer = GetLinearMeshNumber(m_Length, m_MeshSizeLong, 1, 100000)

        Dim StartAngle As Double = 0
        Dim StopAngle As Double = 360.0

        'first, setup any basic entities
        Dim nRadius As Double = m_Diameter / 2.0
        Dim ep As cComponentEndPlane
        Dim nTemp As Double

        'Close the ends if asked
        If m_CloseEnds Then
            ' Closing the ends needs a circumferential count divisible by 4. The count is rounded
            ' down, for example 18 → 4 * Int(4.5) = 16 and 3 → 0. The wall below reuses the
            ' rounded count, so the disc edges and the wall share the same number of divisions.
            NumCirc = 4 * Int(NumCirc / 4)
            nTemp = m_Diameter / 2.0

            ' First end disc, with radius D/2 and the wall thickness. It is rotated +90 degrees
            ' about Y to lie at the x = 0 end.
            gmMeshed = MeshCircleInQuads(nTemp, NumCirc, m_Thickness)
            gmMeshed.Rotate(eAxisDirections.Y, 90.0)
            gmAll.Add(gmMeshed)

            nTemp = m_Diameter / 2.0
            gmMeshed = MeshCircleInQuads(nTemp, NumCirc, m_Thickness)
            ' The second disc is rotated the opposite way and moved to x = m_Length, matching the
            ' second end plane built below.
            gmMeshed.Rotate(eAxisDirections.Y, -90.0)
            gmMeshed.Move(m_Length, 0, 0)

            gmAll.Add(gmMeshed)
        End If

        'next make the large patch and mesh it properly.
        nTemp = 1.0
        Dim nTemp2 As Double = 1.0
        ' A 1 by 1 rectangle gets NumLong by NumCirc quads at the wall thickness. The next call
        ' wraps it onto radius D/2 over the full 0 to 360 degree sweep, between axial positions
        ' nTemp2 = 0 and m_Length.
        gmMeshed = MeshRectangleInQuads(nTemp, nTemp2, NumLong, NumCirc, m_Thickness)
        nTemp2 = 0.0
        gmMeshed = WrapMeshOnCylinder(gmMeshed, nRadius, StartAngle, StopAngle, nTemp2, m_Length)
        gmAll.Add(gmMeshed)

        ' The end planes are cleared and rebuilt on every mesh call, so repeated calls never
        ' accumulate entries. Both planes use the same three points, spanned by Y and Z. Only
        ' Center differs, at x = 0 and x = m_Length.
        m_EndPlanes.Clear()
        ep = New cComponentEndPlane
        ep.Center = New sPoint3D(0.0, 0.0, 0.0)
        ep.Plane = New sPlane(New sPoint3D(0.0, 0.0, 0.0), New sPoint3D(0.0, 1.0, 0.0), New sPoint3D(0.0, 0.0, 1.0))
        m_EndPlanes.Add(ep)

        ep = New cComponentEndPlane
        ep.Center = New sPoint3D(m_Length, 0.0, 0.0)
        ep.Plane = New sPlane(New sPoint3D(0.0, 0.0, 0.0), New sPoint3D(0.0, 1.0, 0.0), New sPoint3D(0.0, 0.0, 1.0))
        m_EndPlanes.Add(ep)

        ' The result holds the cylinder wall, preceded by the two end discs only when m_CloseEnds
        ' is set.
        Return gmAll
    End Function

    <System.ComponentModel.Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Each read builds a new list with a fresh tab bound to this pipe. The setter discards
            ' whatever it is given.
            Return New List(Of cSubProperyObject) From {New cTabProperties(Me, "Properties")}
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property

#Region "Property Pages - need a tab for each class, with subclasses in each class"
    'here is the tab for this (class:cPipeStraight) class
    <System.ComponentModel.TypeConverter(GetType(cPipeStraight.cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObjectPiping

        Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                ' This list sets the order in which the tab's properties appear in the grid. Each
                ' name is taken from a lambda, so renaming a property keeps this list in step.
                SortOrder = New String() {
                    GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Name),
                    GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.CloseEnds),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Diameter),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Length),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                    GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong),
                    GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.EndThickness),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThickenedLength)
                    }
            End Sub
        End Class

        <System.ComponentModel.Browsable(False)> Public Property Parent As cPipeStraight
        Public Sub New(inObj As cPipeStraight, inCap As String)
            Parent = inObj
            Caption = inCap
            ' Called at construction so that the visibility of EndThickness and ThickenedLength
            ' matches HaveEndThickining from the start.
            UpdateBrowsableProperties()
        End Sub

        <System.ComponentModel.Browsable(True),
        System.ComponentModel.[ReadOnly](False),
        cModelNamed.cCategoryAttribute("General\4"),
        cDisplayNameAttribute("Name"),
        cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model.")>
        Public Overrides Property Name As String
            Get
                Return Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property
        Private Function ShouldSerializeName() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
        System.ComponentModel.[ReadOnly](False),
        cModelNamed.cCategoryAttribute("General\4"),
        cDisplayNameAttribute("Close Ends"),
        cModelNamed.cDescriptionAttribute("Close the ends of the pipe segment."),
        System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        System.ComponentModel.TypeConverter(GetType(cYesNoTypeConverter)), cUnitAttribute(cDisplayUnit.eType.YesNo_CB)>
        Public Property CloseEnds As Boolean
            Get
                ' Reads and writes the pipe's m_CloseEnds field directly. GetLocalMesh checks it
                ' to decide whether to add end discs and round the circumferential count.
                Return Parent.m_CloseEnds
            End Get
            Set(value As Boolean)
                Parent.m_CloseEnds = value
            End Set
        End Property
        Private Function ShouldSerializeCloseEnds() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
        System.ComponentModel.[ReadOnly](False),
        cModelNamed.cCategoryAttribute("Dimensions\2"),
        cDisplayNameAttribute("Diameter, D"),
        cModelNamed.cDescriptionAttribute("Diameter of the pipe. Limited by the pipe thickness."),
        System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property Diameter As Double
            Get
                Return Parent.Diameter
            End Get
            Set(value As Double)
                ' Goes through the pipe's Diameter setter, so values at or below twice the
                ' thickness are silently ignored.
                Parent.Diameter = value
            End Set
        End Property
        Private Function ShouldSerializeDiameter() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function
        <System.ComponentModel.Browsable(True),
        System.ComponentModel.[ReadOnly](False),
        cModelNamed.cCategoryAttribute("Dimensions\2"),
        cDisplayNameAttribute("Length, L"),
        cModelNamed.cDescriptionAttribute("Length of the pipe."),
        System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property Length As Double
            Get
                Return Parent.Length
            End Get
            Set(value As Double)
                Parent.Length = value
            End Set
        End Property
        Private Function ShouldSerializeLength() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function
        <System.ComponentModel.Browsable(True),
        System.ComponentModel.[ReadOnly](False),
        cModelNamed.cCategoryAttribute("Dimensions\2"),
        cDisplayNameAttribute("Pipe Thickness"),
        cModelNamed.cDescriptionAttribute("Thickness of the pipe. Limited by the diameter."),
        System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property Thickness As Double
            Get
                Return Parent.Thickness
            End Get
            Set(value As Double)
                ' Goes through the pipe's Thickness setter, so only values above zero and below
                ' half the current diameter take effect.
                Parent.Thickness = value
            End Set
        End Property
        Private Function ShouldSerializeThickness() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.[ReadOnly](False),
         cModelNamed.cCategoryAttribute("Meshing Options\1"),
         cDisplayNameAttribute("Number of Radial Meshes"),
         cModelNamed.cDescriptionAttribute("Number of radial meshes. Must be at least 4 but not more than 64. If ends are closed, this must be divisible by 4"),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property NumMeshRadial As Integer
            Get
                Return Parent.NumMeshRadial
            End Get
            Set(value As Integer)
                ' Passed through unchecked. The only adjustment shown happens in GetLocalMesh when
                ' ends are closed.
                Parent.NumMeshRadial = value
            End Set
        End Property
        Private Function ShouldSerializeNumMeshRadial() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function
        <System.ComponentModel.Browsable(True),
         System.ComponentModel.[ReadOnly](False),
         cModelNamed.cCategoryAttribute("Meshing Options\1"),
         cDisplayNameAttribute("Mesh Size Along Length"),
         cModelNamed.cDescriptionAttribute("Mesh size along length. Default is 10% of length, L."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property MeshSizeLong As Double
            Get
                Return Parent.MeshSizeLong
            End Get
            Set(value As Double)
                ' Stored as given. GetLocalMesh passes it to GetLinearMeshNumber together with the
                ' length.
                Parent.MeshSizeLong = value
            End Set
        End Property
        Private Function ShouldSerializeMeshSizeLong() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function
        <System.ComponentModel.Browsable(False),
         System.ComponentModel.[ReadOnly](False),
         cModelNamed.cCategoryAttribute("Meshing Options\1"),
         cDisplayNameAttribute("Has End Thickening"),
         cModelNamed.cDescriptionAttribute("Has end thickening."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cYesNoTypeConverter)), cUnitAttribute(cDisplayUnit.eType.YesNo_CB)>
        Public Property HaveEndThickining As Boolean
            Get
                Return Parent.HaveEndThickining
            End Get
            Set(value As Boolean)
                ' Setting this does not call UpdateBrowsableProperties here. The thickening
                ' fields' visibility changes only when that method is next run.
                Parent.HaveEndThickining = value
            End Set
        End Property
        Private Function ShouldSerializeHaveEndThickining() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function

        ''' <summary>
        ''' Starts hidden by its attribute. UpdateBrowsableProperties shows it, together with
        ''' ThickenedLength, when HaveEndThickining is True.
        ''' </summary>
        <System.ComponentModel.Browsable(False),
         System.ComponentModel.[ReadOnly](False),
         cModelNamed.cCategoryAttribute("Meshing Options\1"),
         cDisplayNameAttribute("End Thickness"),
         cModelNamed.cDescriptionAttribute("End thickness."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property EndThickness As Double
            Get
                Return Parent.EndThickness
            End Get
            Set(value As Double)
                Parent.EndThickness = value
            End Set
        End Property
        Private Function ShouldSerializeEndThickness() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function

        <System.ComponentModel.Browsable(False),
         System.ComponentModel.[ReadOnly](False),
         cModelNamed.cCategoryAttribute("Meshing Options\1"),
         cDisplayNameAttribute("Thickened Length"),
         cModelNamed.cDescriptionAttribute("Thickened length."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property ThickenedLength As Double
            Get
                Return Parent.ThickenedLength
            End Get
            Set(value As Double)
                Parent.ThickenedLength = value
            End Set
        End Property
        Private Function ShouldSerializeThickenedLength() As Boolean
            'Dont modify this one. It is designed to not allow saving of the default value.
            Return False
        End Function

        ''' <summary>
        ''' Inside cTabProperties, the unqualified cDisplayNameAttribute used on the properties
        ''' above resolves to this nested class. Its key type is therefore the tab, while the
        ''' category and description attributes are qualified with cModelNamed.
        ''' </summary>
        Class cDisplayNameAttribute
            Inherits ZenvoTia.cDisplayNameAttributeBase

            Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' The base runs first, then the two thickening properties are shown or hidden together,
        ''' based on the current HaveEndThickining.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
            If HaveEndThickining Then
                Me.SetBrowsable("EndThickness", True)
                Me.SetBrowsable("ThickenedLength", True)
            Else
                Me.SetBrowsable("EndThickness", False)
                Me.SetBrowsable("ThickenedLength", False)
            End If
            Return

        End Sub
    End Class
#End Region

#Region "Property Strings - requires one cAttributeBase class - implemented for cCOMPOSITE_NAME"

    ''' <summary>
    ''' This class and the attribute classes below all report cPipeStraight as MyType, which is the
    ''' type each base class is given for its lookups.
    ''' </summary>
    Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipeStraight)
            End Get
        End Property
    End Class

    Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Sub New(CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipeStraight)
            End Get
        End Property
        Public ReadOnly Property Description As String
            Get
                ' Passes the category text and the full name of cPipeStraight to cI18N.GT and
                ' returns whatever it gives back.
                Return cI18N.GT(Me.Category, Me.MyType.FullName)
            End Get
        End Property
    End Class

    Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase

        Sub New(DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipeStraight)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Passes its arguments straight to the base. RepeatFieldAtTableBreaks is False when omitted.
    ''' </summary>
    Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipeStraight)
            End Get
        End Property

    End Class
#End Region

End Class
