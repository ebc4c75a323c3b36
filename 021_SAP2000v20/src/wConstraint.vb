Option Strict Off
Option Explicit On

''' <summary>
''' Forwards constraint definition calls. Its members are reachable only through cConstraint, and it
''' returns the inner status code unchanged.
''' </summary>
Friend Class wConstraint
    Inherits cWrapper(Of cConstraint)
    Implements cConstraint

    ''' <summary>
    ''' The base constructor casts objInner with TryCast, so an object that does not implement
    ''' cConstraint leaves ObjInner as Nothing, and every forwarded call below then throws
    ''' NullReferenceException instead of failing here.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

    ''' <summary>
    ''' Arguments go over in declared order with no checks here, so a Nothing or unknown Name is
    ''' judged by the inner object alone.
    ''' </summary>
    Private Function Delete(Name As String) As Integer Implements cConstraint.Delete
        Return ObjInner.Delete(Name)
    End Function

    ''' <summary>
    ''' Axis and CSys are passed ByRef straight through, so whatever the inner object stores in them
    ''' is what the caller gets back. Over the ipc channel, remoting copies them back after the
    ''' call.
    ''' </summary>
    Private Function GetDiaphragm(Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer Implements cConstraint.GetDiaphragm
        Return ObjInner.GetDiaphragm(Name, Axis, CSys)
    End Function

    ''' <summary>
    ''' NumberNames and MyName are outputs, and the caller's array variable ends up holding whatever
    ''' array the inner object leaves in MyName.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cConstraint.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' Callers reach this only through cConstraint, and Visual Basic fills omitted optional
    ''' arguments from the declaration the caller binds to. The defaults applied are therefore the
    ''' interface's, not these AutoAxis and Global values.
    ''' </summary>
    Private Function SetDiaphragm(Name As String, Optional Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional CSys As String = "Global") As Integer Implements cConstraint.SetDiaphragm
        Return ObjInner.SetDiaphragm(Name, Axis, CSys)
    End Function

    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cConstraint.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' An omitted ConstraintType arrives as the default cConstraint declares, and that value, enum
    ''' member 0 or another, goes to the inner Count unchanged.
    ''' </summary>
    Private Function Count(Optional ConstraintType As eConstraintType = CType(0, eConstraintType)) As Integer Implements cConstraint.Count
        Return ObjInner.Count(ConstraintType)
    End Function

    Private Function GetBeam(Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer Implements cConstraint.GetBeam
        Return ObjInner.GetBeam(Name, Axis, CSys)
    End Function

    Private Function GetBody(Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer Implements cConstraint.GetBody
        Return ObjInner.GetBody(Name, Value, CSys)
    End Function

    Private Function GetConstraintType(Name As String, ByRef ConstraintType As eConstraintType) As Integer Implements cConstraint.GetConstraintType
        Return ObjInner.GetConstraintType(Name, ConstraintType)
    End Function

    Private Function GetEqual(Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer Implements cConstraint.GetEqual
        Return ObjInner.GetEqual(Name, Value, CSys)
    End Function

    Private Function GetLine(Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer Implements cConstraint.GetLine
        Return ObjInner.GetLine(Name, Value, CSys)
    End Function

    Private Function GetLocal(Name As String, ByRef Value() As Boolean) As Integer Implements cConstraint.GetLocal
        Return ObjInner.GetLocal(Name, Value)
    End Function

    Private Function GetPlate(Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer Implements cConstraint.GetPlate
        Return ObjInner.GetPlate(Name, Axis, CSys)
    End Function

    Private Function GetRod(Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer Implements cConstraint.GetRod
        Return ObjInner.GetRod(Name, Axis, CSys)
    End Function

    ''' <summary>
    ''' Num and Diaph are outputs filled by the inner object in the same way as NumberNames and
    ''' MyName in GetNameList.
    ''' </summary>
    Private Function GetSpecialRigidDiaphragmList(ByRef Num As Integer, ByRef Diaph() As String) As Integer Implements cConstraint.GetSpecialRigidDiaphragmList
        Return ObjInner.GetSpecialRigidDiaphragmList(Num, Diaph)
    End Function

    ''' <summary>
    ''' Tolerance is ByRef so the inner object can return the weld tolerance along with Value and
    ''' CSys.
    ''' </summary>
    Private Function GetWeld(Name As String, ByRef Value() As Boolean, ByRef Tolerance As Double, ByRef CSys As String) As Integer Implements cConstraint.GetWeld
        Return ObjInner.GetWeld(Name, Value, Tolerance, CSys)
    End Function

    Private Function SetBeam(Name As String, Optional Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional CSys As String = "Global") As Integer Implements cConstraint.SetBeam
        Return ObjInner.SetBeam(Name, Axis, CSys)
    End Function

    ''' <summary>
    ''' Value is ByRef even when setting, so an array the inner object assigns replaces the
    ''' caller's.
    ''' </summary>
    Private Function SetBody(Name As String, ByRef Value() As Boolean, Optional CSys As String = "Global") As Integer Implements cConstraint.SetBody
        Return ObjInner.SetBody(Name, Value, CSys)
    End Function

    ''' <summary>
    ''' As in SetBody, Value is ByRef, so the inner object can replace the caller's array variable
    ''' during a set call.
    ''' </summary>
    Private Function SetEqual(Name As String, ByRef Value() As Boolean, Optional CSys As String = "Global") As Integer Implements cConstraint.SetEqual
        Return ObjInner.SetEqual(Name, Value, CSys)
    End Function

    Private Function SetLine(Name As String, ByRef Value() As Boolean, Optional CSys As String = "Global") As Integer Implements cConstraint.SetLine
        Return ObjInner.SetLine(Name, Value, CSys)
    End Function

    Private Function SetLocal(Name As String, ByRef Value() As Boolean) As Integer Implements cConstraint.SetLocal
        Return ObjInner.SetLocal(Name, Value)
    End Function

    Private Function SetPlate(Name As String, Optional Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional CSys As String = "Global") As Integer Implements cConstraint.SetPlate
        Return ObjInner.SetPlate(Name, Axis, CSys)
    End Function

    Private Function SetRod(Name As String, Optional Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional CSys As String = "Global") As Integer Implements cConstraint.SetRod
        Return ObjInner.SetRod(Name, Axis, CSys)
    End Function

    ''' <summary>
    ''' Unlike GetWeld, Tolerance is ByVal here, so only Value can come back changed. CSys is not
    ''' returned either.
    ''' </summary>
    Private Function SetWeld(Name As String, ByRef Value() As Boolean, Tolerance As Double, Optional CSys As String = "Global") As Integer Implements cConstraint.SetWeld
        Return ObjInner.SetWeld(Name, Value, Tolerance, CSys)
    End Function
End Class
