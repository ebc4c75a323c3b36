' Passes group calls through to the inner object one-to-one and returns its integer result
' unchanged. Groups are listed by name, read and written as a color plus eleven Boolean flags, and
' queried for their assigned objects. The wrapper adds no state, so one group's settings live only
' in the inner object.
Option Explicit On
Imports System.Runtime.CompilerServices
Friend Class wGroup
	Inherits cWrapper(Of cGroup)
	Implements cGroup
	Private Function cGroup_Count() As Integer Implements cGroup.Count
		Return ObjInner.Count()
	End Function
	Private Function cGroup_Delete(Name As String) As Integer Implements cGroup.Delete
		Return ObjInner.Delete(Name)
	End Function
	''' <summary>
	''' ObjectType and ObjectName come back as parallel arrays of length NumberItems, so an object's
	''' type and its name share an index.
	''' </summary>
	Private Function cGroup_GetAssignments(Name As String, ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String) As Integer Implements cGroup.GetAssignments
		Return ObjInner.GetAssignments(Name, NumberItems, ObjectType, ObjectName)
	End Function
	Private Function cGroup_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cGroup.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	''' <summary>
	''' The color and eleven flags come back in the same order that SetGroup takes them. That lets
	''' values read here be passed straight back to SetGroup without any reordering.
	''' </summary>
	Private Function cGroup_GetGroup(Name As String, ByRef Color As Integer, ByRef SpecifiedForSelection As Boolean, ByRef SpecifiedForSectionCutDefinition As Boolean, ByRef SpecifiedForSteelDesign As Boolean, ByRef SpecifiedForConcreteDesign As Boolean, ByRef SpecifiedForAluminumDesign As Boolean, ByRef SpecifiedForColdFormedDesign As Boolean, ByRef SpecifiedForStaticNLActiveStage As Boolean, ByRef SpecifiedForBridgeResponseOutput As Boolean, ByRef SpecifiedForAutoSeismicOutput As Boolean, ByRef SpecifiedForAutoWindOutput As Boolean, ByRef SpecifiedForMassAndWeight As Boolean) As Integer Implements cGroup.GetGroup
		Return ObjInner.GetGroup(Name, Color, SpecifiedForSelection, SpecifiedForSectionCutDefinition, SpecifiedForSteelDesign, SpecifiedForConcreteDesign, SpecifiedForAluminumDesign, SpecifiedForColdFormedDesign, SpecifiedForStaticNLActiveStage, SpecifiedForBridgeResponseOutput, SpecifiedForAutoSeismicOutput, SpecifiedForAutoWindOutput, SpecifiedForMassAndWeight)
	End Function
	''' <summary>
	''' Calling with Name alone forwards color -1, every flag True except AutoSeismicOutput and
	''' AutoWindOutput, which are False. These defaults decide what a caller gets when it sets only
	''' some flags.
	''' </summary>
	Private Function cGroup_SetGroup(Name As String, Optional Color As Integer = -1, Optional SpecifiedForSelection As Boolean = True, Optional SpecifiedForSectionCutDefinition As Boolean = True, Optional SpecifiedForSteelDesign As Boolean = True, Optional SpecifiedForConcreteDesign As Boolean = True, Optional SpecifiedForAluminumDesign As Boolean = True, Optional SpecifiedForColdFormedDesign As Boolean = True, Optional SpecifiedForStaticNLActiveStage As Boolean = True, Optional SpecifiedForBridgeResponseOutput As Boolean = True, Optional SpecifiedForAutoSeismicOutput As Boolean = False, Optional SpecifiedForAutoWindOutput As Boolean = False, Optional SpecifiedForMassAndWeight As Boolean = True) As Integer Implements cGroup.SetGroup
		Return ObjInner.SetGroup(Name, Color, SpecifiedForSelection, SpecifiedForSectionCutDefinition, SpecifiedForSteelDesign, SpecifiedForConcreteDesign, SpecifiedForAluminumDesign, SpecifiedForColdFormedDesign, SpecifiedForStaticNLActiveStage, SpecifiedForBridgeResponseOutput, SpecifiedForAutoSeismicOutput, SpecifiedForAutoWindOutput, SpecifiedForMassAndWeight)
	End Function
	Private Function cGroup_ChangeName(Name As String, NewName As String) As Integer Implements cGroup.ChangeName
		Return ObjInner.ChangeName(Name, NewName)
	End Function
	''' <summary>
	''' Clear and Delete are separate inner calls, each taking only the group name.
	''' </summary>
	Private Function cGroup_Clear(Name As String) As Integer Implements cGroup.Clear
		Return ObjInner.Clear(Name)
	End Function
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
