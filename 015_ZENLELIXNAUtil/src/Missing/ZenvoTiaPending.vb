' Temporary: declarations of ZENLELIX.ZenvoTia used by this part until the core library lands on main.
Namespace Global.ZENLELIX.ZenvoTia
    <AttributeUsage(AttributeTargets.Class)>
    Public Class cClassID : Inherits Attribute
        Public ReadOnly ID As String
        Public Sub New(inID As String)
            ID = inID
        End Sub
    End Class
    Public Interface IStreamRead
        Sub ReadStart()
        Sub ReadEnd()
        Sub Read(name As String, ByRef value As Object)
    End Interface
    Public Interface IStreamWrite
        Sub WriteStart()
        Sub WriteEnd()
        Sub Write(name As String, value As Object)
    End Interface
    Public Class cModelBase
        Public Sub New()
        End Sub
        Public Sub New(doInit As Boolean)
        End Sub
        Protected Overridable Sub Initialize()
        End Sub
        Protected Overridable Sub InitializeMeFrom(v As cModelBase)
        End Sub
        Protected Overridable Sub InitializeModelDependentItems()
        End Sub
        Public Overridable Sub CheckSelf()
        End Sub
        Public Overridable Function Clone() As cModelBase
            Return Nothing
        End Function
        Protected Overridable Sub ReadSelf(stream As IStreamRead)
        End Sub
        Protected Overridable Sub WriteSelf(stream As IStreamWrite)
        End Sub
        Protected Sub SetContainers()
        End Sub
        Protected Sub CommonToUpdate()
        End Sub
    End Class
    Public Class cException : Inherits Exception
        Public Enum eType
            NullPointerError
            ArgumentNullException
            WrongVersionException
        End Enum
        Public Sub New(t As eType)
        End Sub
    End Class
    Public Class cI18N
        Public Shared Function GT(a As String, b As String) As String
            Return a
        End Function
    End Class
    Public Class cPropertyNameSorterBase
        Protected SortOrder() As String
    End Class
    Public MustInherit Class cDescriptionAttributeBase : Inherits Attribute
        Public Sub New(d As String)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public MustInherit Class cCategoryAttributeBase : Inherits Attribute
        Public Category As String
        Public Sub New(d As String)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public MustInherit Class cDisplayNameAttributeBase : Inherits Attribute
        Public Sub New(d As String)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public MustInherit Class cUserTableAttributeBase : Inherits Attribute
        Public Sub New(d As String, s As Boolean, r As Boolean)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public MustInherit Class cClassTypeTextAttributeBase : Inherits Attribute
        Public Sub New(d As String, t As Type, o As Integer, i As Boolean)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public Class cDisplayUnit
        Public Enum eType
            NONE
        End Enum
    End Class
End Namespace
