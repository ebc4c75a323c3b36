Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' These are per-girder restrainer overrides for single line or double line bents, keyed by
''' bent name, SpanNameBeforeBent and GirderNumber, with no BearingLocation. Count returns the
''' overridden girder numbers in OverwrittenGirder. Each value pairs with an Include flag. These
''' members set the restrainer property and elevation girder by girder, whereas
''' cBMBentAssign.SetSuperstructureAssignment takes one Restrainer and one RestrainerElevation
''' for the bent.
''' </summary>
<Guid("96245f7d-3c70-440f-8649-67b0a6b9f83d")> _
Public Interface cBMBentAssignSuperstructureRestrainerOverwrite

	' Get the number of superstructure restrainer overwrites for a singe line or double line bent.
	<DispId(1)> Function Count(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef NumberOverwriteAssignments As Integer, ByRef OverwrittenGirder() As Integer) As Integer
	' Add a new overwrite assignment
	<DispId(2)> Function AddNew(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer) As Integer

	' Add an overwrite assignment that matches another bent assignment
	<DispId(3)> Function AddCopy(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByVal GirderNumberToCopy As Integer) As Integer

	' Removes the assigned overwrites to a specific girder
	<DispId(4)> Function Delete(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer) As Integer

	' Clears all the assigned overwrites from all girders on all spans
	<DispId(5)> Function ClearAllOverwrites(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer) As Integer

	' Get restrainer property for a single line or double line bent
	<DispId(6)> Function GetRestrainerProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByRef Include As Boolean, ByRef RestrainerProperty As String) As Integer

	' Set restrainer property for a single line or double line bent
	<DispId(7)> Function SetRestrainerProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByVal Include As Boolean, ByVal RestrainerProperty As String) As Integer

	' Get restrainer elevation for a single line or double line bent
	<DispId(8)> Function GetRestrainerElevation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByRef Include As Boolean, ByRef RestrainerElevation As Double) As Integer

	' Set restrainer elevation for a single line or double line bent
	<DispId(9)> Function SetRestrainerElevation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByVal Include As Boolean, ByVal RestrainerElevation As Double) As Integer

End Interface
