''' <summary>
''' Wraps the bridge-section interface. Add, Delete, GetNameList, GetSectionType and Validate
''' forward to the inner object and return its status code unchanged. The SteelGirderI and
''' SteelGirderU properties build child wrappers on first read and cache them, so data specific to a
''' girder type is reached through those children while this class covers naming, creation and
''' removal.
''' </summary>
Friend Class wBridgeSection
Inherits cWrapper(Of cBridgeSection)
Implements cBridgeSection


    ''' <summary>
    ''' parentSection is Optional ByRef. If the caller omits it, values the inner call writes to it
    ''' are lost.
    ''' </summary>
    Private Function Add(ByVal Name As String, ByVal SectionType As Integer, Optional ByRef parentSection As String = "") As Integer Implements cBridgeSection.Add
        Return ObjInner.Add(Name, SectionType, parentSection)
    End Function

    Private Function Delete(ByVal Name As String) As Integer Implements cBridgeSection.Delete
        Return ObjInner.Delete(Name)
    End Function

    ''' <summary>
    ''' SectionType defaults to 0 when omitted and is forwarded as is.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName As String(), Optional ByVal SectionType As Integer = 0) As Integer Implements cBridgeSection.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, SectionType)
    End Function

    Private Function GetSectionType(ByVal Name As String, ByRef SectionType As Integer) As Integer Implements cBridgeSection.GetSectionType
        Return ObjInner.GetSectionType(Name, SectionType)
    End Function

    Private m_SteelGirderI As wBS_SteelGirderI

    Private ReadOnly Property SteelGirderI() As cBS_SteelGirderI Implements cBridgeSection.SteelGirderI
        Get

            If m_SteelGirderI Is Nothing Then m_SteelGirderI = New wBS_SteelGirderI(SafeProp(Function(t As cBridgeSection) t.SteelGirderI), OAPIVersionNumberGUI)
            Return m_SteelGirderI
        End Get
    End Property

    Private m_SteelGirderU As wBS_SteelGirderU

    Private ReadOnly Property SteelGirderU() As cBS_SteelGirderU Implements cBridgeSection.SteelGirderU
        Get

            If m_SteelGirderU Is Nothing Then m_SteelGirderU = New wBS_SteelGirderU(SafeProp(Function(t As cBridgeSection) t.SteelGirderU), OAPIVersionNumberGUI)
            Return m_SteelGirderU
        End Get
    End Property

    ''' <summary>
    ''' IsValid and ErrorMsg are both outputs. The return value is the inner status code, separate
    ''' from IsValid, so callers must check both.
    ''' </summary>
    Private Function Validate(ByVal Name As String, ByRef IsValid As Boolean, ByRef ErrorMsg As String) As Integer Implements cBridgeSection.Validate
        Return ObjInner.Validate(Name, IsValid, ErrorMsg)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
