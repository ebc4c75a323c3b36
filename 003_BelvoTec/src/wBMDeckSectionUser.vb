' Exposes a user-defined deck section through the cBMDeckSectionUser interface by forwarding each
' call to ObjInner from the cWrapper base, with its arguments unchanged and in the same order. No
' method here validates or converts anything. The Integer each inner call returns goes straight
' back to the caller, and every ByRef output holds whatever the inner call wrote. Option Strict
' Off permits implicit narrowing conversions and late-bound calls in this file.
Option Strict Off
Option Explicit On

''' <summary>
''' Members are Private and can be reached only through a cBMDeckSectionUser reference, because each
''' one is bound by its Implements clause.
''' </summary>
Friend Class wBMDeckSectionUser
    Inherits cWrapper(Of cBMDeckSectionUser)
    Implements cBMDeckSectionUser
    ''' <summary>
    ''' X and Y are ByRef, so the insertion point the inner call writes for the section Name reaches
    ''' the caller.
    ''' </summary>
    Private Function cBMDeckSectionUser_GetInsertionPoint(ByVal Name As String, ByRef X As Double, ByRef Y As Double) As Integer Implements cBMDeckSectionUser.GetInsertionPoint
        cBMDeckSectionUser_GetInsertionPoint = ObjInner.GetInsertionPoint(Name, X, Y)
    End Function
    Private Function cBMDeckSectionUser_SetInsertionPoint(ByVal Name As String, ByVal X As Double, ByVal Y As Double) As Integer Implements cBMDeckSectionUser.SetInsertionPoint
        cBMDeckSectionUser_SetInsertionPoint = ObjInner.SetInsertionPoint(Name, X, Y)
    End Function
    ''' <summary>
    ''' The name count and all three arrays are ByRef, so any arrays the inner call assigns are the
    ''' ones the caller receives; no copying is done here.
    ''' </summary>
    Private Function cBMDeckSectionUser_GetPolygonNameList(ByVal Name As String, ByRef NumberPolygonNames As Integer, ByRef PolygonName() As String, ByRef PolygonType() As Integer, ByRef NumberPolygonPoints() As Integer) As Integer Implements cBMDeckSectionUser.GetPolygonNameList
        cBMDeckSectionUser_GetPolygonNameList = ObjInner.GetPolygonNameList(Name, NumberPolygonNames, PolygonName, PolygonType, NumberPolygonPoints)
    End Function
    Private Function cBMDeckSectionUser_GetPolygon(ByVal Name As String, ByVal PolygonName As String, ByRef PolygonType As Integer, ByRef Material As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Radius() As Double) As Integer Implements cBMDeckSectionUser.GetPolygon
        cBMDeckSectionUser_GetPolygon = ObjInner.GetPolygon(Name, PolygonName, PolygonType, Material, NumberPoints, X, Y, Radius)
    End Function
    ''' <summary>
    ''' Unlike AddNewPolygon, this takes no PolygonType, so this call passes no type for the
    ''' polygon.
    ''' </summary>
    Private Function cBMDeckSectionUser_SetPolygon(ByVal Name As String, ByVal PolygonName As String, ByVal Material As String, ByVal NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Radius() As Double) As Integer Implements cBMDeckSectionUser.SetPolygon
        cBMDeckSectionUser_SetPolygon = ObjInner.SetPolygon(Name, PolygonName, Material, NumberPoints, X, Y, Radius)
    End Function
    Private Function cBMDeckSectionUser_DeletePolygon(ByVal Name As String, ByVal PolygonName As String) As Integer Implements cBMDeckSectionUser.DeletePolygon
        cBMDeckSectionUser_DeletePolygon = ObjInner.DeletePolygon(Name, PolygonName)
    End Function
    Private Function cBMDeckSectionUser_GetBaseMaterial(ByVal Name As String, ByRef BaseMaterial As String) As Integer Implements cBMDeckSectionUser.GetBaseMaterial
        cBMDeckSectionUser_GetBaseMaterial = ObjInner.GetBaseMaterial(Name, BaseMaterial)
    End Function
    Private Function cBMDeckSectionUser_SetBaseMaterial(ByVal Name As String, ByVal BaseMaterial As String) As Integer Implements cBMDeckSectionUser.SetBaseMaterial
        cBMDeckSectionUser_SetBaseMaterial = ObjInner.SetBaseMaterial(Name, BaseMaterial)
    End Function
    ''' <summary>
    ''' Takes the same arguments as GetPolygon returns, in the same order, all passed straight on;
    ''' the coordinate and radius arrays go to the inner call by reference.
    ''' </summary>
    Private Function cBMDeckSectionUser_AddNewPolygon(ByVal Name As String, ByVal PolygonName As String, ByVal PolygonType As Integer, ByVal Material As String, ByVal NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Radius() As Double) As Integer Implements cBMDeckSectionUser.AddNewPolygon
        cBMDeckSectionUser_AddNewPolygon = ObjInner.AddNewPolygon(Name, PolygonName, PolygonType, Material, NumberPoints, X, Y, Radius)
    End Function
    ''' <summary>
    ''' Passes the inner object and version to the cWrapper constructor; this class declares no
    ''' fields of its own.
    ''' </summary>
    Public Sub New(ByVal innerObject As Object, ByVal version As Double)
        MyBase.New(innerObject, version)
    End Sub
End Class
