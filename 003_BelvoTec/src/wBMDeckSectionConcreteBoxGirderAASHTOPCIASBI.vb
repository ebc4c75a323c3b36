''' <summary>
''' Wraps the inner box-girder section object behind the
''' cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI interface, forwarding each call with the same
''' arguments and returning the inner integer result unchanged. wBMDeckSection creates this wrapper
''' lazily from the member SafeProp returns, together with OAPIVersionNumberGUI. Every call names
''' the section with Name, and the wrapper keeps no per-section state of its own. ByRef parameters
''' are passed straight through, so values the inner object writes into them reach the caller.
''' </summary>
Friend Class wBMDeckSectionConcreteBoxGirderAASHTOPCIASBI
	Inherits cWrapper(Of cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI)
	Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI

	''' <summary>
	''' SpanRange, DepthAndType and Width come back as Integers, along with the material name and
	''' the vertical-girder flag.
	''' </summary>
	Private Function GetStandardSectionData(ByVal Name As String, ByRef SpanRange As Integer, ByRef DepthAndType As Integer, ByRef Width As Integer, ByRef Material As String, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.GetStandardSectionData
		Return objInner.GetStandardSectionData(Name, SpanRange, DepthAndType, Width, Material, KeepGirdersVertical)
	End Function

	''' <summary>
	''' Unlike SetDesignData, every argument after Name is ByRef, so the inner setter can write back
	''' into the caller's variables.
	''' </summary>
	Private Function SetStandardSectionData(ByVal Name As String, ByRef SpanRange As Integer, ByRef DepthAndType As Integer, ByRef Width As Integer, ByRef Material As String, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.SetStandardSectionData
		Return objInner.SetStandardSectionData(Name, SpanRange, DepthAndType, Width, Material, KeepGirdersVertical)
	End Function

	''' <summary>
	''' This getter and those after it, up to GetDesignData, have no matching setter here. Only the
	''' standard-section data and the design data can be written through this wrapper.
	''' </summary>
	Private Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef BottomOffset As Double, ByRef KeepGirdersVertical As Boolean) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.GetGeneralData
		Return objInner.GetGeneralData(Name, Material, TotalWidth, TotalDepth, BottomOffset, KeepGirdersVertical)
	End Function

	Private Function GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As Double, ByRef BottomSlabThickness As Double, ByRef GirderThickness As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.GetSlabAndGirderThicknessData
		Return objInner.GetSlabAndGirderThicknessData(Name, TopSlabThickness, BottomSlabThickness, GirderThickness)
	End Function

	''' <summary>
	''' F1 to F3 are filled by the inner call. The vertical getter uses the same three names, so
	''' keep the two sets apart when reading both.
	''' </summary>
	Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.GetFilletHorizontalDimensions
		Return objInner.GetFilletHorizontalDimensions(Name, F1, F2, F3)
	End Function

	Private Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.GetFilletVerticalDimensions
		Return objInner.GetFilletVerticalDimensions(Name, F1, F2, F3)
	End Function

	Private Function GetOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.GetOverhangDimensions
		Return objInner.GetOverhangDimensions(Name, OverhangLength)
	End Function

	Private Function GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.GetDesignData
		Return objInner.GetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
	End Function

	''' <summary>
	''' Both distances are ByVal, so this call never changes the caller's values.
	''' </summary>
	Private Function SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer Implements cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI.SetDesignData
		Return objInner.SetDesignData(Name, TopSlabCutLineDistance, BottomSlabCutLineDistance)
	End Function


	''' <summary>
	''' Only forwards the inner object and version to the cWrapper base.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
