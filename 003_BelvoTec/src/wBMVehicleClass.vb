''' <summary>
''' Adapts an inner object to the cBMVehicleClass interface for named vehicle classes, forwarding
''' each member's arguments unchanged to the same-named method on ObjInner and returning its Integer
''' result. Count and GetNameList take a VehicleClassType filter. AddNew, GetVehicleClass and
''' SetVehicleClass move a vehicle-name array and a scale-factor array together. The wrapper adds no
''' state and no checks.
''' </summary>
Friend Class wBMVehicleClass
    Inherits cWrapper(Of cBMVehicleClass)
    Implements cBMVehicleClass

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' VehicleClassType is forwarded as given, and no code is validated here.
    ''' </summary>
    Private Function Count(ByVal VehicleClassType As Integer) As Integer Implements cBMVehicleClass.Count

        Count = ObjInner.Count(VehicleClassType)

    End Function

    Private Function Delete(ByVal Name As String) As Integer Implements cBMVehicleClass.Delete

        Delete = ObjInner.Delete(Name)

    End Function

    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMVehicleClass.ChangeName

        ChangeName = ObjInner.ChangeName(Name, Newname)

    End Function

    Private Function GetNameList(ByVal VehicleClassType As Integer, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMVehicleClass.GetNameList

        GetNameList = ObjInner.GetNameList(VehicleClassType, NumberNames, MyName)

    End Function

    ''' <summary>
    ''' Name and both arrays are ByRef, so the inner object can write a name back and can replace
    ''' either array. Nothing here checks that VehicleList and ScaleFactor have equal lengths.
    ''' </summary>
    Private Function AddNew(ByRef Name As String, ByRef VehicleList() As String, ByRef ScaleFactor() As Double) As Integer Implements cBMVehicleClass.AddNew

        AddNew = ObjInner.AddNew(Name, VehicleList, ScaleFactor)

    End Function

    Private Function AddCopy(ByRef Name As String, ByVal VehicleClassToCopy As String) As Integer Implements cBMVehicleClass.AddCopy

        AddCopy = ObjInner.AddCopy(Name, VehicleClassToCopy)

    End Function

    Private Function GetVehicleClass(ByVal Name As String, ByRef NumberVehicledInClass As Integer, ByRef VehicleList() As String, ByRef ScaleFactor() As Double) As Integer Implements cBMVehicleClass.GetVehicleClass

        GetVehicleClass = ObjInner.GetVehicleClass(Name, NumberVehicledInClass, VehicleList, ScaleFactor)

    End Function

    Private Function SetVehicleClass(ByVal Name As String, ByRef VehicleList() As String, ByRef ScaleFactor() As Double) As Integer Implements cBMVehicleClass.SetVehicleClass

        SetVehicleClass = ObjInner.SetVehicleClass(Name, VehicleList, ScaleFactor)

    End Function


End Class
