''' <summary>
''' Forwards section add, delete, listing, type lookup and validation to ObjInner, and owns the two
''' steel girder wrappers built in the constructor. The object path wraps ObjInner.SteelGirderI and
''' ObjInner.SteelGirderU; the channel path gives both wrappers the same channel name.
''' </summary>
Friend Class wBridgeSection
    Inherits cWrapper(Of LorbeTor.cBridgeSection)
    Implements LorbeTor.cBridgeSection
    ''' <summary>
    ''' parentSection is Optional and ByRef, so a variable passed in may be changed by the inner
    ''' call; if it is omitted, it defaults to an empty string.
    ''' </summary>
    Function Add(ByVal Name As String, ByVal SectionType As Integer, Optional ByRef parentSection As String = "") As Integer Implements LorbeTor.cBridgeSection.Add
        Add = ObjInner.Add(Name, SectionType, parentSection)
    End Function
    Function Delete(ByVal Name As String) As Integer Implements LorbeTor.cBridgeSection.Delete
        Delete = ObjInner.Delete(Name)
    End Function
    ''' <summary>
    ''' SectionType defaults to 0 and goes through unchanged, leaving the filtering to the inner
    ''' call.
    ''' </summary>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional SectionType As Integer = 0) As Integer Implements LorbeTor.cBridgeSection.GetNameList
        GetNameList = ObjInner.GetNameList(NumberNames, MyName, SectionType)
    End Function
    Function GetSectionType(ByVal Name As String, ByRef SectionType As Integer) As Integer Implements LorbeTor.cBridgeSection.GetSectionType
        GetSectionType = ObjInner.GetSectionType(Name, SectionType)
    End Function
    Private m_SteelGirderI As wBS_SteelGirderI
    ReadOnly Property SteelGirderI() As cBS_SteelGirderI Implements LorbeTor.cBridgeSection.SteelGirderI
        Get
            SteelGirderI = m_SteelGirderI
        End Get
    End Property
    Private m_SteelGirderU As wBS_SteelGirderU
    ReadOnly Property SteelGirderU() As cBS_SteelGirderU Implements LorbeTor.cBridgeSection.SteelGirderU
        Get
            SteelGirderU = m_SteelGirderU
        End Get
    End Property
    ''' <summary>
    ''' The validation outcome comes back in the ByRef IsValid and ErrorMsg, separate from the
    ''' integer that the call returns.
    ''' </summary>
    Function Validate(ByVal Name As String, ByRef IsValid As Boolean, ByRef ErrorMsg As String) As Integer Implements LorbeTor.cBridgeSection.Validate
        Validate = ObjInner.Validate(Name, IsValid, ErrorMsg)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_SteelGirderI = New wBS_SteelGirderI(ObjInner.SteelGirderI)
        m_SteelGirderU = New wBS_SteelGirderU(ObjInner.SteelGirderU)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_SteelGirderI = New wBS_SteelGirderI(channelName)
        m_SteelGirderU = New wBS_SteelGirderU(channelName)
    End Sub
End Class
