' Forwards function-management calls to the inner cFunction object and also exposes four
' sub-wrappers, for the RS, TH, PSD and SS kinds. Each constructor builds the sub-wrappers once,
' and the FuncRS, FuncTH, FuncPSD and FuncSS properties return them. The properties have no
' setters and the fields are assigned only in the constructors, so each property returns the same
' instance for the life of this object.
Option Strict Off
Option Explicit On
Friend Class wFunction
    Inherits cWrapper(Of cFunction)
    Implements cFunction

    Dim m_FuncRS As wFunctionRS
    Dim m_FuncTH As wFunctionTH

    Function ChangeName(Name As String, NewName As String) As Integer Implements cFunction.ChangeName
        ChangeName = ObjInner.ChangeName(Name, NewName)
    End Function

    Function ConvertToUser(Name As String) As Integer Implements cFunction.ConvertToUser
        ConvertToUser = ObjInner.ConvertToUser(Name)
    End Function

    ''' <summary>
    ''' FuncType defaults to 0 when omitted and is always forwarded, so the inner Count receives an
    ''' explicit value.
    ''' </summary>
    Function Count(Optional FuncType As Integer = 0) As Integer Implements cFunction.Count
        Count = ObjInner.Count(FuncType)
    End Function

    Function Delete(Name As String) As Integer Implements cFunction.Delete
        Return ObjInner.Delete(Name)
    End Function

    ReadOnly Property FuncRS() As cFunctionRS Implements cFunction.FuncRS
        Get
            Return m_FuncRS
        End Get
    End Property

    ReadOnly Property FuncTH() As cFunctionTH Implements cFunction.FuncTH
        Get
            Return m_FuncTH
        End Get
    End Property

    ''' <summary>
    ''' As with Count, an omitted FuncType becomes 0 before the call is forwarded.
    ''' </summary>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional FuncType As Integer = 0) As Integer Implements cFunction.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, FuncType)
    End Function

    Function GetTypeOAPI(Name As String, ByRef FuncType As Integer, ByRef AddType As Integer) As Integer Implements cFunction.GetTypeOAPI
        Return ObjInner.GetTypeOAPI(Name, FuncType, AddType)
    End Function

    Function GetValues(Name As String, ByRef NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunction.GetValues
        Return ObjInner.GetValues(Name, NumberItems, MyTime, Value)
    End Function

    Dim m_FuncPSD As wFunctionPSD
    ReadOnly Property FuncPSD() As cFunctionPSD Implements cFunction.FuncPSD
        Get
            Return m_FuncPSD
        End Get
    End Property

    Dim m_FuncSS As wFunctionSS
    ReadOnly Property FuncSS() As cFunctionSS Implements cFunction.FuncSS
        Get
            Return m_FuncSS
        End Get
    End Property

    Sub New(objInner As Object)
        MyBase.New(objInner)
        ' VB names are case-insensitive, so ObjInner here resolves to the objInner parameter
        ' rather than the inherited member. FuncRS and its siblings are therefore read late-bound
        ' from the passed object, which Option Strict Off permits.
        m_FuncRS = New wFunctionRS(ObjInner.FuncRS)
        m_FuncTH = New wFunctionTH(ObjInner.FuncTH)
        m_FuncPSD = New wFunctionPSD(ObjInner.FuncPSD)
        m_FuncSS = New wFunctionSS(ObjInner.FuncSS)
    End Sub

    Sub New(channelName As String)
		MyBase.New(channelName)
        ' Each sub-wrapper is given the same channel name as this object.
        m_FuncRS = New wFunctionRS(channelName)
        m_FuncTH = New wFunctionTH(channelName)
        m_FuncPSD = New wFunctionPSD(channelName)
        m_FuncSS = New wFunctionSS(channelName)
    End Sub
End Class
