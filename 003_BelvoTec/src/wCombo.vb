''' <summary>
''' Adapts an inner object to the cCombo interface for load combinations, forwarding each member's
''' arguments unchanged to the same-named method on ObjInner and returning its Integer result.
''' GetCaseList_1 and SetCaseList_1 are the only members that first call the base
''' CheckVersionMethod. When it reports True, they return -99 without touching ObjInner; all other
''' members forward directly. The members are Private and reachable only through a cCombo reference.
''' </summary>
Friend Class wCombo
    Inherits cWrapper(Of cCombo)
    Implements cCombo

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function Add(ByVal Name As String, ByVal ComboType As Integer) As Integer Implements cCombo.Add

        Add = ObjInner.Add(Name, ComboType)

    End Function

    Private Function AddDesignDefaultCombos(ByVal DesignSteel As Boolean, ByVal DesignConcrete As Boolean, ByVal DesignAluminum As Boolean, ByVal DesignColdFormed As Boolean) As Integer Implements cCombo.AddDesignDefaultCombos

        AddDesignDefaultCombos = ObjInner.AddDesignDefaultCombos(DesignSteel, DesignConcrete, DesignAluminum, DesignColdFormed)

    End Function

    Private Function Delete(ByVal Name As String) As Integer Implements cCombo.Delete

        Delete = ObjInner.Delete(Name)

    End Function

    ''' <summary>
    ''' CNameType is typed eCNameType, so callers pass the enum rather than a raw Integer. Name and
    ''' CName go ByVal.
    ''' </summary>
    Private Function DeleteCase(ByVal Name As String, ByVal CNameType As eCNameType, ByVal CName As String) As Integer Implements cCombo.DeleteCase

        DeleteCase = ObjInner.DeleteCase(Name, CNameType, CName)

    End Function

    Private Function GetCaseList(ByVal Name As String, ByRef NumberItems As Integer, ByRef CNameType() As eCNameType, ByRef CName() As String, ByRef SF() As Double) As Integer Implements cCombo.GetCaseList

        GetCaseList = ObjInner.GetCaseList(Name, NumberItems, CNameType, CName, SF)

    End Function

    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cCombo.GetNameList

        GetNameList = ObjInner.GetNameList(NumberNames, MyName)

    End Function

    Private Function GetTypeOAPI(ByVal name As String, ByRef ComboType As Integer) As Integer Implements cCombo.GetTypeOAPI

        GetTypeOAPI = ObjInner.GetTypeOAPI(name, ComboType)

    End Function

    ''' <summary>
    ''' CNameType is ByRef even though this call sets a single entry, so any write by the inner
    ''' object reaches the caller's variable. CName and SF go ByVal.
    ''' </summary>
    Private Function SetCaseList(ByVal Name As String, ByRef CNameType As eCNameType, ByVal CName As String, ByVal SF As Double) As Integer Implements cCombo.SetCaseList

        SetCaseList = ObjInner.SetCaseList(Name, CNameType, CName, SF)

    End Function

    Private Function GetCaseList_1(ByVal Name As String, ByRef NumberItems As Integer, ByRef CNameType() As eCNameType, ByRef CName() As String, ByRef ModeNumber() As Integer, ByRef SF() As Double) As Integer Implements cCombo.GetCaseList_1

        ' When CheckVersionMethod returns True, the function returns -99 at once. ObjInner is then
        ' not called, and NumberItems and the arrays keep whatever the caller passed in.
        If CheckVersionMethod(1.006, 1.006, 1.006, 1.006, 0) Then Return -99
        GetCaseList_1 = ObjInner.GetCaseList_1(Name, NumberItems, CNameType, CName, ModeNumber, SF)

    End Function

    Private Function SetCaseList_1(ByVal Name As String, ByRef CNameType As eCNameType, ByVal CName As String, ByVal ModeNumber As Integer, ByVal SF As Double) As Integer Implements cCombo.SetCaseList_1

        ' Same gate, with the same five arguments, as GetCaseList_1. A -99 result means ObjInner
        ' was never reached, so nothing was set through this call.
        If CheckVersionMethod(1.006, 1.006, 1.006, 1.006, 0) Then Return -99
        SetCaseList_1 = ObjInner.SetCaseList_1(Name, CNameType, CName, ModeNumber, SF)

    End Function


    Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cCombo.ChangeName

        ChangeName = ObjInner.ChangeName(Name, NewName)

    End Function

    Private Function Count() As Integer Implements cCombo.Count

        Count = ObjInner.Count()

    End Function

    ''' <summary>
    ''' The case count comes back in the ByRef Count parameter, while the function result is the
    ''' inner call's Integer. Inside this method, Count names the parameter, not the Count member
    ''' above.
    ''' </summary>
    Private Function CountCase(ByVal Name As String, ByRef Count As Integer) As Integer Implements cCombo.CountCase

        CountCase = ObjInner.CountCase(Name, Count)

    End Function

    Private Function GetDesignType(ByVal Name As String, ByRef ComboDesignType As Integer) As Integer Implements cCombo.GetDesignType

        GetDesignType = ObjInner.GetDesignType(Name, ComboDesignType)

    End Function

    Private Function GetNote(ByVal Name As String, ByRef Note As String) As Integer Implements cCombo.GetNote

        GetNote = ObjInner.GetNote(Name, Note)

    End Function

    Private Function SetNote(ByVal Name As String, ByVal Note As String) As Integer Implements cCombo.SetNote

        SetNote = ObjInner.SetNote(Name, Note)

    End Function

    Private Function SetType(ByVal Name As String, ByVal ComboType As Integer) As Integer Implements cCombo.SetType

        SetType = ObjInner.SetType(Name, ComboType)

    End Function

    ''' <summary>
    ''' SetType and SetTypeOAPI each forward to their own inner method of the same name; neither
    ''' calls the other here.
    ''' </summary>
    Private Function SetTypeOAPI(ByVal Name As String, ByVal ComboType As Integer) As Integer Implements cCombo.SetTypeOAPI

        SetTypeOAPI = ObjInner.SetTypeOAPI(Name, ComboType)

    End Function


End Class
