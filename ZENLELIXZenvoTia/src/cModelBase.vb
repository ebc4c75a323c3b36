''' <summary>
''' Base of the maker's model objects: copy (InitializeMeFrom, Clone) and save/load through the
''' streams (ReadSelf/WriteSelf, reached through IFileIO).
''' </summary>
Partial Public MustInherit Class cModelBase
    Implements IFileIO

    ''' <summary>HRESULT thrown when a required object (the stream) is missing.</summary>
    Public Const EZeroError As Integer = HResults.E_POINTER
    ''' <summary>HRESULT thrown when a file holds a newer class version than the program reads.</summary>
    Public Const EFutureVersion As Integer = &H80040010

    ''' <summary>Copies the values of inValue into this object; the base holds none.</summary>
    Protected Overridable Sub InitializeMeFrom(ByVal inValue As cModelBase)
    End Sub

    ''' <summary>A new object holding the same values.</summary>
    Public Overridable Function Clone() As cModelBase
        Dim copy = DirectCast(Activator.CreateInstance(Me.GetType(), True), cModelBase)
        copy.InitializeMeFrom(Me)
        Return copy
    End Function

    ''' <summary>Reads this object's data; derived classes read theirs and call the base.</summary>
    Protected Overridable Sub ReadSelf(ByVal stream As IStreamRead) Implements IFileIO.ReadSelf
        If stream Is Nothing Then Throw New cException(EZeroError)
    End Sub

    Protected Overridable Sub WriteSelf(ByVal stream As IStreamWrite) Implements IFileIO.WriteSelf
        If stream Is Nothing Then Throw New cException(EZeroError)
    End Sub

    ''' <summary>Loads this object from the stream (the data its WriteSelf wrote).</summary>
    Public Sub Read(ByVal stream As IStreamRead)
        ReadSelf(stream)
    End Sub

    ''' <summary>Saves this object to the stream.</summary>
    Public Sub Write(ByVal stream As IStreamWrite)
        WriteSelf(stream)
    End Sub

    ''' <summary>The class's cClassID attribute, or its full name where it has none.</summary>
    Private ReadOnly Property IFileIO_ClassID As String Implements IFileIO.ClassID
        Get
            Return cClassIDAttribute.GetClassID(Me.GetType())
        End Get
    End Property

    Private ReadOnly Property IFileIO_CanSkip As Boolean Implements IFileIO.CanSkip
        Get
            Return False
        End Get
    End Property
End Class

''' <summary>Gives a model class its fixed identity in files (a GUID text).</summary>
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=False)>
Public Class cClassIDAttribute
    Inherits Attribute

    Private ReadOnly m_ClassID As String

    Public Sub New(ByVal classID As String)
        m_ClassID = classID
    End Sub

    Public ReadOnly Property ClassID As String
        Get
            Return m_ClassID
        End Get
    End Property

    Public Shared Function GetClassID(ByVal t As Type) As String
        Dim a = DirectCast(Attribute.GetCustomAttribute(t, GetType(cClassIDAttribute), False), cClassIDAttribute)
        If a Is Nothing Then Return t.FullName
        Return a.ClassID
    End Function
End Class

''' <summary>
''' Named model objects; holds the grid attributes (category, description) that the model classes
''' put on their properties.
''' </summary>
Partial Public Class cModelNamed

    Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cModelNamed)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cModelNamed)
            End Get
        End Property
    End Class
End Class
