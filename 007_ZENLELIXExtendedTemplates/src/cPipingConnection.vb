' Defines a template component that holds no data of its own beyond its base class. It can be
' created, copied and serialized, and it supplies attribute subclasses tied to its own type for
' display in the property grid. Construction passes False to the base so the base does no setup,
' and Initialize runs only when asked for. A copy is made through InitializeMeFrom. WriteSelf and
' ReadSelf wrap the base data in a start marker and a class version, and reading accepts only
' version 1.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil

<TypeConverter(GetType(cPipingConnection.PropertyNameSorter))>
<cClassIDAttribute("3d93e10c-8c64-46c2-952c-df76dd1241df")>
Public Class cPipingConnection
    Inherits cTemplateComponent
#Region "Constructors"
    Private Const s_ClassVersion As Integer = 1
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' Passing True runs Initialize after the base is built with its own setup turned off. Passing
    ''' False skips it, so the object keeps whatever state the base constructor gave it.
    ''' </summary>
    Public Sub New(DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor. The base is built without setup, then InitializeMeFrom copies the base
    ''' state from value. Clone relies on this path.
    ''' </summary>
    Sub New(value As cPipingConnection)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub
#End Region
    ''' <summary>
    ''' Only the base state is copied, because this class adds no fields of its own to carry across.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim doInit As Boolean = True
        If Not inValue Is Nothing AndAlso TypeOf inValue Is cPipingConnection Then
            doInit = False
        End If
    End Sub
    Public Overrides Function Clone() As cModelBase
        Return New cPipingConnection(Me)
    End Function
    Protected Overrides Sub ReadSelf(stream As IStreamRead)
        If stream Is Nothing Then Throw New cException(cException.eType.NothingObject)
        With stream
            .ReadStart()
            Dim ClassVersion As Integer
            .Read("s_ClassVersion", ClassVersion)
            ' A stored version of zero, a negative number or anything above 1 stops the read with
            ' BadFileFormat before any base data is consumed.
            If ClassVersion <= 0 OrElse ClassVersion > 1 Then
                Throw New cException(cException.eType.BadFileFormat)
            End If
            If ClassVersion <= 1 Then
                MyBase.ReadSelf(stream)
            Else        'Invalid class type
                Throw New cException(cException.eType.BadFileFormat)
            End If
            .ReadEnd()
        End With
    End Sub
    Protected Overrides Sub WriteSelf(stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.NothingObject)
        ' The start marker carries the runtime type name, so a subclass writes its own name here.
        stream.WriteStart(Me.GetType.ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
        End With
        stream.WriteEnd()
    End Sub

#Region "Property Subclasses and Sorters"
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Sub New()
            ' ReDim to -1 leaves SortOrder as an empty array, so this type gives no explicit
            ' property order.
            ReDim SortOrder(-1)
        End Sub
    End Class
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Sub New(Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                ' Each nested attribute class reports cPipingConnection through MyType, which ties
                ' the attribute to this component rather than to the base attribute class.
                Return GetType(cPipingConnection)
            End Get
        End Property
    End Class
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Sub New(CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipingConnection)
            End Get
        End Property
        Public Overloads ReadOnly Property Description As String
            Get
                ' Passes the category text and this type's full name to cI18N.GT and returns the
                ' result. Overloads hides the base Description that has the same signature.
                Return cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Sub New(DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipingConnection)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipingConnection)
            End Get
        End Property
    End Class

#End Region


End Class
