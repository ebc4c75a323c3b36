' Forwards group operations to the inner cGroup object and returns its integer status unchanged.
' GetGroup and SetGroup carry a colour plus eleven Specified flags in the same order. Values read
' from one can therefore be passed to the other by position. No state is kept here.
Option Strict Off
Option Explicit On
Friend Class wGroup
    Inherits cWrapper(Of cGroup)
    Implements cGroup

	Public Function Count() As Integer Implements cGroup.Count
		Count = ObjInner.Count
	End Function

	Public Function Delete(Name As String) As Integer Implements cGroup.Delete
		Delete = ObjInner.Delete(Name)
	End Function

	''' <summary>
	''' ObjectType and ObjectName come back ByRef together with NumberItems. The meaning of each
	''' integer type code is decided by the inner object.
	''' </summary>
	Public Function GetAssignments(Name As String, ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String) As Integer Implements cGroup.GetAssignments
		GetAssignments = ObjInner.GetAssignments(Name, NumberItems, ObjectType, ObjectName)
	End Function

	Public Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cGroup.GetNameList
		GetNameList = ObjInner.GetNameList(NumberNames, MyName)
	End Function

	Public Function GetGroup(Name As String, ByRef Color As Integer, ByRef SpecifiedForSelection As Boolean, ByRef SpecifiedForSectionCutDefinition As Boolean, ByRef SpecifiedForSteelDesign As Boolean, ByRef SpecifiedForConcreteDesign As Boolean, ByRef SpecifiedForAluminumDesign As Boolean, ByRef SpecifiedForColdFormedDesign As Boolean, ByRef SpecifiedForStaticNLActiveStage As Boolean, ByRef SpecifiedForBridgeResponseOutput As Boolean, ByRef SpecifiedForAutoSeismicOutput As Boolean, ByRef SpecifiedForAutoWindOutput As Boolean, ByRef SpecifiedForMassAndWeight As Boolean) As Integer Implements cGroup.GetGroup
		GetGroup = ObjInner.GetGroup(Name, Color, SpecifiedForSelection, SpecifiedForSectionCutDefinition, SpecifiedForSteelDesign, SpecifiedForConcreteDesign, SpecifiedForAluminumDesign, SpecifiedForColdFormedDesign, SpecifiedForStaticNLActiveStage, SpecifiedForBridgeResponseOutput, SpecifiedForAutoSeismicOutput, SpecifiedForAutoWindOutput, SpecifiedForMassAndWeight)
	End Function

	''' <summary>
	''' Omitted arguments take Color -1, True for nine flags, and False for AutoSeismicOutput and
	''' AutoWindOutput. VB fills these in at the call site, so SetGroup("G1") forwards all thirteen
	''' values explicitly to the inner object.
	''' </summary>
	Public Function SetGroup(Name As String, Optional Color As Integer = -1, Optional SpecifiedForSelection As Boolean = True, Optional SpecifiedForSectionCutDefinition As Boolean = True, Optional SpecifiedForSteelDesign As Boolean = True, Optional SpecifiedForConcreteDesign As Boolean = True, Optional SpecifiedForAluminumDesign As Boolean = True, Optional SpecifiedForColdFormedDesign As Boolean = True, Optional SpecifiedForStaticNLActiveStage As Boolean = True, Optional SpecifiedForBridgeResponseOutput As Boolean = True, Optional SpecifiedForAutoSeismicOutput As Boolean = False, Optional SpecifiedForAutoWindOutput As Boolean = False, Optional SpecifiedForMassAndWeight As Boolean = True) As Integer Implements cGroup.SetGroup
		SetGroup = ObjInner.SetGroup(Name, Color, SpecifiedForSelection, SpecifiedForSectionCutDefinition, SpecifiedForSteelDesign, SpecifiedForConcreteDesign, SpecifiedForAluminumDesign, SpecifiedForColdFormedDesign, SpecifiedForStaticNLActiveStage, SpecifiedForBridgeResponseOutput, SpecifiedForAutoSeismicOutput, SpecifiedForAutoWindOutput, SpecifiedForMassAndWeight)
	End Function

    Function ChangeName(Name As String, NewName As String) As Integer Implements cGroup.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' Clear is forwarded by name only. Any difference from Delete comes from the inner object.
    ''' </summary>
    Function Clear(Name As String) As Integer Implements cGroup.Clear
        Return ObjInner.Clear(Name)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Sub New(channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
