' Wrapper classes for design-check settings that each implement an interface by handing every call
' to a wrapped inner object (ObjInner) and returning its Integer result unchanged. Sub-objects
' such as the column strength and service-crack settings are wrapped on first read and cached, so
' a caller gets one wrapper per sub-object for the life of its parent. Each wrapper takes the
' inner object and a version number, passes both to cWrapper, and builds its children with
' SafeProp on a lambda that picks the matching member plus OAPIVersionNumberGUI. The wrappers keep
' no other state and impose no call order.
Imports BelvoTec.ConversionTable.BaseTypes

''' <summary>
''' Wraps the all-codes settings of a member design request, exposing only the check-type lookup.
''' </summary>
Friend Class wBDRM_AllCodes
    Inherits cWrapper(Of cBDRM_AllCodes)
    Implements cBDRM_AllCodes
    ''' <summary>
    ''' The member is Private but still callable through a cBDRM_AllCodes reference, because it
    ''' implements the interface. CheckType is ByRef, so whatever the inner call writes lands in the
    ''' caller's variable, and the Integer the inner call returns goes back untouched.
    ''' </summary>
    Private Function GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRM_AllCodes.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Wraps the AASHTO LRFD substructure settings: two lazily built child wrappers plus a get/set pair
''' for the check type of a named request.
''' </summary>
Friend Class wBDRSub_AASHTO_LRFD
    Inherits cWrapper(Of cBDRSub_AASHTO_LRFD)
    Implements cBDRSub_AASHTO_LRFD
    ''' <summary>
    ''' Both fields start as Nothing and are filled on first read of the matching property, then
    ''' reused.
    ''' </summary>
    Private m_ColumnStrength As wBDRSub_AASHTO_LRFD_ColumnStrength
    Private m_ColumnServiceCrack As wBDRSub_AASHTO_LRFD_ColumnServiceCrack
    Private ReadOnly Property ColumnStrength As cBDRSub_AASHTO_LRFD_ColumnStrength Implements cBDRSub_AASHTO_LRFD.ColumnStrength
        Get
            ' The first read builds the child from the inner object's ColumnStrength via SafeProp.
            ' Later reads skip this branch and return the same instance, so state held by the
            ' child wrapper persists between reads.
            If m_ColumnStrength Is Nothing Then
                m_ColumnStrength = New wBDRSub_AASHTO_LRFD_ColumnStrength(SafeProp(Function(t) t.ColumnStrength), OAPIVersionNumberGUI)
            End If
            Return m_ColumnStrength
        End Get
    End Property
    Private ReadOnly Property ColumnServiceCrack As cBDRSub_AASHTO_LRFD_ColumnServiceCrack Implements cBDRSub_AASHTO_LRFD.ColumnServiceCrack
        Get
            If m_ColumnServiceCrack Is Nothing Then
                m_ColumnServiceCrack = New wBDRSub_AASHTO_LRFD_ColumnServiceCrack(SafeProp(Function(t) t.ColumnServiceCrack), OAPIVersionNumberGUI)
            End If
            Return m_ColumnServiceCrack
        End Get
    End Property
    ''' <summary>
    ''' Reads the check type for RequestName into the ByRef CheckType. It pairs with SetCheckType
    ''' below, and both pass the inner status code straight back.
    ''' </summary>
    Private Function GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRSub_AASHTO_LRFD.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    Private Function SetCheckType(RequestName As String, CheckType As Integer) As Integer Implements cBDRSub_AASHTO_LRFD.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Same shape as the AASHTO LRFD wrapper above, but bound to the IRC 112 interfaces and child
''' wrapper types.
''' </summary>
Friend Class wBDRSub_IRC_112
    Inherits cWrapper(Of cBDRSub_IRC_112)
    Implements cBDRSub_IRC_112
    Private m_ColumnStrength As wBDRSub_IRC_112_ColumnStrength
    Private m_ColumnServiceCrack As wBDRSub_IRC_112_ColumnServiceCrack
    Private ReadOnly Property ColumnStrength As cBDRSub_IRC_112_ColumnStrength Implements cBDRSub_IRC_112.ColumnStrength
        Get
            If m_ColumnStrength Is Nothing Then
                m_ColumnStrength = New wBDRSub_IRC_112_ColumnStrength(SafeProp(Function(t) t.ColumnStrength), OAPIVersionNumberGUI)
            End If
            Return m_ColumnStrength
        End Get
    End Property
    Private ReadOnly Property ColumnServiceCrack As cBDRSub_IRC_112_ColumnServiceCrack Implements cBDRSub_IRC_112.ColumnServiceCrack
        Get
            If m_ColumnServiceCrack Is Nothing Then
                m_ColumnServiceCrack = New wBDRSub_IRC_112_ColumnServiceCrack(SafeProp(Function(t) t.ColumnServiceCrack), OAPIVersionNumberGUI)
            End If
            Return m_ColumnServiceCrack
        End Get
    End Property
    Private Function GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRSub_IRC_112.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    Private Function SetCheckType(RequestName As String, CheckType As Integer) As Integer Implements cBDRSub_IRC_112.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' Passes the inner object and version to cWrapper unchanged. The child wrappers above are not
    ''' built here but on first property read.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
