''' <summary>
''' Wraps one set of AS5100 request settings: the outer wrapper forwards check-type and
''' live-load-distribution calls and exposes three child wrappers. Each child is built on first
''' access from the matching inner property and cached for later reads. The children forward numeric
''' capacity parameters, and the shear child forwards string-valued ones as well. Every child gets
''' the outer wrapper's reported API version. A child built when the inner object or its property
''' read fails holds Nothing as its inner object.
''' </summary>
Friend Class wBDRS_AS5100_PCCompFlex
    Inherits cWrapper(Of cBDRS_AS5100_PCCompFlex)
    Implements cBDRS_AS5100_PCCompFlex


    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AS5100_PCCompFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AS5100_PCCompFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

''' <summary>
''' Same forwarding as the flexure wrapper, plus a string-valued pair for items whose value is text.
''' </summary>
Friend Class wBDRS_AS5100_PCCompShear
    Inherits cWrapper(Of cBDRS_AS5100_PCCompShear)
    Implements cBDRS_AS5100_PCCompShear


    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AS5100_PCCompShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Text counterpart of GetCapacityParam; the inner call fills Value through ByRef.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AS5100_PCCompShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AS5100_PCCompShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AS5100_PCCompShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

''' <summary>
''' Numeric capacity-parameter forwarding only, with no string pair.
''' </summary>
Friend Class wBDRS_AS5100_PCCompStress
    Inherits cWrapper(Of cBDRS_AS5100_PCCompStress)
    Implements cBDRS_AS5100_PCCompStress


    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AS5100_PCCompStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AS5100_PCCompStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

''' <summary>
''' Outer wrapper; its own calls go straight to the inner object, while the child properties below
''' go through SafeProp.
''' </summary>
Friend Class wBDRS_AS5100
    Inherits cWrapper(Of cBDRS_AS5100)
    Implements cBDRS_AS5100

    ''' <summary>
    ''' Nothing until PrecastCompFlexure is first read, then the one wrapper every later read
    ''' returns.
    ''' </summary>
    Private m_PrecastCompFlexure As wBDRS_AS5100_PCCompFlex

    ''' <summary>
    ''' CheckType and the status result both come from the inner call.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_AS5100.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function

    Private Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AS5100.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_AS5100.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Item chooses the distribution value being set; validation is left to the inner object.
    ''' </summary>
    Private Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AS5100.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    Private ReadOnly Property PrecastCompFlexure() As cBDRS_AS5100_PCCompFlex Implements cBDRS_AS5100.PrecastCompFlexure
        Get
            ' The inner property is read only on this first access; if it gives Nothing, that
            ' Nothing is cached inside the wrapper and not read again.
            If m_PrecastCompFlexure Is Nothing Then
                m_PrecastCompFlexure = New wBDRS_AS5100_PCCompFlex(SafeProp(Of cBDRS_AS5100_PCCompFlex)(Function(t) t.PrecastCompFlexure), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompFlexure
        End Get
    End Property

    ''' <summary>
    ''' Cache for PrecastCompShear, filled the same way.
    ''' </summary>
    Private m_PrecastCompShear As wBDRS_AS5100_PCCompShear

    Private ReadOnly Property PrecastCompShear() As cBDRS_AS5100_PCCompShear Implements cBDRS_AS5100.PrecastCompShear
        Get
            If m_PrecastCompShear Is Nothing Then
                ' SafeProp turns a failed inner read into Nothing instead of an exception, so the
                ' failure does not surface here.
                m_PrecastCompShear = New wBDRS_AS5100_PCCompShear(SafeProp(Of cBDRS_AS5100_PCCompShear)(Function(t) t.PrecastCompShear), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompShear
        End Get
    End Property

    ''' <summary>
    ''' Cache for PrecastCompStress.
    ''' </summary>
    Private m_PrecastCompStress As wBDRS_AS5100_PCCompStress

    Private ReadOnly Property PrecastCompStress() As cBDRS_AS5100_PCCompStress Implements cBDRS_AS5100.PrecastCompStress
        Get
            If m_PrecastCompStress Is Nothing Then
                m_PrecastCompStress = New wBDRS_AS5100_PCCompStress(SafeProp(Of cBDRS_AS5100_PCCompStress)(Function(t) t.PrecastCompStress), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompStress
        End Get
    End Property

    ''' <summary>
    ''' Child wrappers are not created here; they appear only when their properties are read.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
