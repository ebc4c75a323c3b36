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

    ''' <summary>Makes the object with its default values.</summary>
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' With DoInitialize False the object is left for the derived constructor to fill (it calls
    ''' Initialize or InitializeMeFrom itself), so the defaults are set once.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        If DoInitialize Then Initialize()
    End Sub

    ''' <summary>Sets the default values (InitializeMeFrom with no source), then the containers and the model-dependent items.</summary>
    Protected Sub Initialize()
        InitializeMeFrom(Nothing)
        SetContainers()
        CommonToUpdate()
    End Sub

    ''' <summary>Makes the owned objects point at this one; the base owns none.</summary>
    Protected Overridable Sub SetContainers()
    End Sub

    ''' <summary>What every new, copied or initialized object runs last: its model-dependent items.</summary>
    Protected Sub CommonToUpdate()
        InitializeModelDependentItems()
        ForceInitializeModelDependentItems = False
    End Sub

    ''' <summary>
    ''' Sets the items that depend on the model (units, names of other objects); derived classes do
    ''' it once, or again while ForceInitializeModelDependentItems is set.
    ''' </summary>
    Protected Overridable Sub InitializeModelDependentItems()
    End Sub

    ''' <summary>Set to make the next CommonToUpdate run the model-dependent items again.</summary>
    Protected Property ForceInitializeModelDependentItems As Boolean

    ''' <summary>Checks the object's own data (not its children); the base has none to check.</summary>
    Public Overridable Sub CheckSelf()
    End Sub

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
Partial Public Class cClassIDAttribute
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

    Friend Shared Function GetClassID(ByVal t As Type) As String
        Dim a = DirectCast(Attribute.GetCustomAttribute(t, GetType(cClassIDAttribute), False), cClassIDAttribute)
        If a Is Nothing Then Return t.FullName
        Return a.ClassID
    End Function
End Class

''' <summary>
''' Named model objects (the ones the property grids edit): a name, the alive flag, the grid
''' attributes (category, description) and the conversion hooks that cGlobalConverter and
''' cComboBoxConverter call for a property.
''' </summary>
Partial Public MustInherit Class cModelNamed
    Inherits cModelBase

    Private m_Name As String = ""

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(DoInitialize)
    End Sub

    Public Overridable Property Name As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    ''' <summary>False once the object is deleted (it stays in its list until the list is packed).</summary>
    Public Property Alive As Boolean = True

    ''' <summary>
    ''' Converts a property's value for showing; a derived class converts the properties it knows
    ''' (e.g. a material number to its name) and gives the others back as they are, for the
    ''' converter to show in display units.
    ''' </summary>
    Public Overridable Function ConvertTo(ByVal PropertyName As String, ByVal PropertyValue As Object, ByVal ConvertUnits As Boolean, ByVal ShowFormatted As Boolean, Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NULL_TYPE) As Object
        Return PropertyValue
    End Function

    ''' <summary>Converts typed text back to a property's value; the base gives the text back as it is.</summary>
    Public Overridable Function ConvertFrom(ByVal PropertyName As String, ByVal Value As Object, ByVal ConvertUnits As Boolean, Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NULL_TYPE, Optional ByVal MyEnumType As System.Type = Nothing) As Object
        Return Value
    End Function

    ''' <summary>The texts a property may take (for its drop-down list); the base has none.</summary>
    Public Overridable Sub GetDescriptionList(ByVal PropertyName As String, ByRef DescriptionList As String(), Optional ByRef SortType As cComboBoxEditor.eSortType = cComboBoxEditor.eSortType.NONE)
    End Sub

    Partial Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cModelNamed)
            End Get
        End Property
    End Class

    Partial Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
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
