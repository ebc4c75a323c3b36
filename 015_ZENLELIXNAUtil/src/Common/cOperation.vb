Namespace Common
Public Class cOperation
    Inherits cBaseObject

    Private myOpType As String
    ''' <summary>
    ''' Holds its own collection. The constructors and the TargetObjets setter copy item references
    ''' into a new instance, so later adds or removals on the caller's collection do not affect it,
    ''' while the items themselves are shared.
    ''' </summary>
    Protected myObjects As cBaseObjectCollection
    Protected myParams() As Object

    Public Sub New()
        myObjects = New cBaseObjectCollection
    End Sub
    ''' <summary>
    ''' Leaves OperationType unset. Add drops any Nothing entries in inObjs, and the ParamArray
    ''' array is kept as passed.
    ''' </summary>
    Public Sub New(ByVal inID As String, ByVal inObjs As cBaseObjectCollection, ByVal ParamArray inParam() As Object)
        myObjects = New cBaseObjectCollection
        MyBase.IDName = inID
        For i = 0 To inObjs.Count - 1
            myObjects.Add(inObjs(i))
        Next i
        myParams = inParam
    End Sub
    Public Sub New(ByVal inID As String, ByVal inType As String, ByVal inObjs As cBaseObjectCollection, ByVal ParamArray inParam() As Object)
        myObjects = New cBaseObjectCollection
        MyBase.IDName = inID
        myOpType = inType
        For i = 0 To inObjs.Count - 1
            myObjects.Add(inObjs(i))
        Next i
        myParams = inParam
    End Sub
    Public Property OperationType() As String
        Get
            OperationType = myOpType
        End Get
        Set(ByVal value As String)
            myOpType = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the internal collection, so changes made through it do alter this
    ''' operation, unlike assignments through the setter.
    ''' </summary>
    Public Property TargetObjets() As cBaseObjectCollection
        Get
            TargetObjets = myObjects
        End Get
        Set(ByVal value As cBaseObjectCollection)
            myObjects = New cBaseObjectCollection
            For i = 0 To value.Count - 1
                myObjects.Add(value(i))
            Next i
        End Set
    End Property
    Public Property Parameters() As Object()
        Get
            Parameters = myParams
        End Get
        Set(ByVal value As Object())
            myParams = value
        End Set
    End Property
End Class
End Namespace
