' Exposes a deck-section object through the cBMDeckSection interface by forwarding calls to an
' inner object held by the cWrapper base. Sub-objects are wrapped on demand. These include the
' insertion point, the load data and each girder or slab type. Each property passes a selector
' lambda to SafeProp to get the inner object's matching member, wraps it with OAPIVersionNumberGUI
' as the version, and stores the wrapper in a field so later reads reuse the same instance. The
' voided-slab property and the two top-slab profile methods first consult a version check and
' short-circuit when it returns True, while the remaining methods pass arguments and integer
' results straight through.
Imports System.Runtime.InteropServices

''' <summary>
''' All members are Private and tied to the interface with Implements, so callers reach them only
''' through a cBMDeckSection reference, never through a wBMDeckSection variable.
''' </summary>
Friend Class wBMDeckSection
	Inherits cWrapper(Of cBMDeckSection)
	Implements cBMDeckSection

	''' <summary>
	''' Each of these fields caches one child wrapper. It stays Nothing until the matching property
	''' is first read, then holds that instance for the rest of this wrapper's life, since nothing
	''' here resets it.
	''' </summary>
	Dim m_InsertionPoint As wBMDeckSectionInsertionPoint
	Dim m_LoadData As wBMDeckSectionLoadData
	Dim m_GirderOutputForceLocations As wBMDeckSectionGirderOutputForceLocations
	Dim m_PrecastConcreteIGirder As wBMDeckSectionPrecastConcreteIGirder
	Dim m_SteelIGirder As wBMDeckSectionSteelIGirder
	Dim m_ConcreteTeeBeam As wBMDeckSectionConcreteTeeBeam
	Dim m_ConcreteSolidGirder As wBMDeckSectionConcreteSolidGirder
	Dim m_ConcreteFlatSlab As wBMDeckSectionConcreteFlatSlab
	Dim m_PrecastConcreteUGirder As wBMDeckSectionPrecastConcreteUGirder
	Dim m_PrecastConcreteSuperTGirder As wBMDeckSectionPrecastConcreteSuperTGirder
	Dim m_SteelUGirder As wBMDeckSectionSteelUGirder
	Dim m_ConcreteBoxGirderVertical As wBMDeckSectionConcreteBoxGirderVertical
	Dim m_ConcreteBoxGirderSloped As wBMDeckSectionConcreteBoxGirderSloped
	Dim m_ConcreteBoxGirderClipped As wBMDeckSectionConcreteBoxGirderClipped
	Dim m_ConcreteBoxGirderRadius As wBMDeckSectionConcreteBoxGirderRadius
	Dim m_ConcreteBoxGirderSlopedMax As wBMDeckSectionConcreteBoxGirderSlopedMax
	Dim m_ConcreteBoxGirderAASHTOPCIASBI As wBMDeckSectionConcreteBoxGirderAASHTOPCIASBI
	Dim m_ConcreteBoxGirderAdvanced As wBMDeckSectionConcreteBoxGirderAdvanced
	Dim m_User As wBMDeckSectionUser
	Dim m_ConcreteVoidedSlab As wBMDeckSectionConcreteVoidedSlab

	Private ReadOnly Property InsertionPoint() As cBMDeckSectionInsertionPoint _
		Implements cBMDeckSection.InsertionPoint
		Get
			' On the first read, the selector lambda lets SafeProp fetch the inner object's
			' InsertionPoint member, which is then wrapped and cached. Every later read skips
			' construction and returns the same wrapper instance.
			If m_InsertionPoint Is Nothing Then m_InsertionPoint =
				New wBMDeckSectionInsertionPoint(SafeProp(Function(t) t.InsertionPoint), OAPIVersionNumberGUI)
			Return m_InsertionPoint
		End Get
	End Property

	Private ReadOnly Property LoadData() As cBMDeckSectionLoadData Implements cBMDeckSection.LoadData
		Get
			If m_LoadData Is Nothing Then m_LoadData =
				New wBMDeckSectionLoadData(SafeProp(Function(t) t.LoadData), OAPIVersionNumberGUI)
			Return m_LoadData
		End Get
	End Property

	Private ReadOnly Property GirderOutputForceLocations() As cBMDeckSectionGirderOutputForceLocations _
		Implements cBMDeckSection.GirderOutputForceLocations
		Get
			If m_GirderOutputForceLocations Is Nothing Then m_GirderOutputForceLocations =
				New wBMDeckSectionGirderOutputForceLocations(
					SafeProp(Function(t) t.GirderOutputForceLocations), OAPIVersionNumberGUI)
			Return m_GirderOutputForceLocations
		End Get
	End Property

	Private ReadOnly Property PrecastConcreteIGirder() As cBMDeckSectionPrecastConcreteIGirder _
		Implements cBMDeckSection.PrecastConcreteIGirder
		Get
			If m_PrecastConcreteIGirder Is Nothing Then m_PrecastConcreteIGirder =
				New wBMDeckSectionPrecastConcreteIGirder(
					SafeProp(Function(t) t.PrecastConcreteIGirder), OAPIVersionNumberGUI)
			Return m_PrecastConcreteIGirder
		End Get
	End Property

	Private ReadOnly Property SteelIGirder() As cBMDeckSectionSteelIGirder Implements cBMDeckSection.SteelIGirder
		Get
			If m_SteelIGirder Is Nothing Then m_SteelIGirder =
				New wBMDeckSectionSteelIGirder(SafeProp(Function(t) t.SteelIGirder), OAPIVersionNumberGUI)
			Return m_SteelIGirder
		End Get
	End Property

	Private ReadOnly Property ConcreteTeeBeam() As cBMDeckSectionConcreteTeeBeam Implements cBMDeckSection.ConcreteTeeBeam
		Get
			If m_ConcreteTeeBeam Is Nothing Then m_ConcreteTeeBeam =
				New wBMDeckSectionConcreteTeeBeam(SafeProp(Function(t) t.ConcreteTeeBeam), OAPIVersionNumberGUI)
			Return m_ConcreteTeeBeam
		End Get
	End Property

	Private ReadOnly Property ConcreteSolidGirder() As cBMDeckSectionConcreteSolidGirder _
		Implements cBMDeckSection.ConcreteSolidGirder
		Get
			If m_ConcreteSolidGirder Is Nothing Then m_ConcreteSolidGirder =
				New wBMDeckSectionConcreteSolidGirder(
					SafeProp(Function(t) t.ConcreteSolidGirder), OAPIVersionNumberGUI)
			Return m_ConcreteSolidGirder
		End Get
	End Property

	Private ReadOnly Property ConcreteFlatSlab() As cBMDeckSectionConcreteFlatSlab Implements cBMDeckSection.ConcreteFlatSlab
		Get
			If m_ConcreteFlatSlab Is Nothing Then m_ConcreteFlatSlab =
				New wBMDeckSectionConcreteFlatSlab(SafeProp(Function(t) t.ConcreteFlatSlab), OAPIVersionNumberGUI)
			Return m_ConcreteFlatSlab
		End Get
	End Property

	Private ReadOnly Property PrecastConcreteUGirder() As cBMDeckSectionPrecastConcreteUGirder _
		Implements cBMDeckSection.PrecastConcreteUGirder
		Get
			If m_PrecastConcreteUGirder Is Nothing Then m_PrecastConcreteUGirder =
				New wBMDeckSectionPrecastConcreteUGirder(
					SafeProp(Function(t) t.PrecastConcreteUGirder), OAPIVersionNumberGUI)
			Return m_PrecastConcreteUGirder
		End Get
	End Property

	Private ReadOnly Property PrecastConcreteSuperTGirder() As cBMDeckSectionPrecastConcreteSuperTGirder _
		Implements cBMDeckSection.PrecastConcreteSuperTGirder
		Get
			If m_PrecastConcreteSuperTGirder Is Nothing Then m_PrecastConcreteSuperTGirder =
				New wBMDeckSectionPrecastConcreteSuperTGirder(
					SafeProp(Function(t) t.PrecastConcreteSuperTGirder), OAPIVersionNumberGUI)
			Return m_PrecastConcreteSuperTGirder
		End Get
	End Property

	Private ReadOnly Property SteelUGirder() As cBMDeckSectionSteelUGirder Implements cBMDeckSection.SteelUGirder
		Get
			If m_SteelUGirder Is Nothing Then m_SteelUGirder =
				New wBMDeckSectionSteelUGirder(SafeProp(Function(t) t.SteelUGirder), OAPIVersionNumberGUI)
			Return m_SteelUGirder
		End Get
	End Property

	Private ReadOnly Property ConcreteBoxGirderVertical() As cBMDeckSectionConcreteBoxGirderVertical _
		Implements cBMDeckSection.ConcreteBoxGirderVertical
		Get
			If m_ConcreteBoxGirderVertical Is Nothing Then m_ConcreteBoxGirderVertical =
				New wBMDeckSectionConcreteBoxGirderVertical(
					SafeProp(Function(t) t.ConcreteBoxGirderVertical), OAPIVersionNumberGUI)
			Return m_ConcreteBoxGirderVertical
		End Get
	End Property

	Private ReadOnly Property ConcreteBoxGirderSloped() As cBMDeckSectionConcreteBoxGirderSloped _
		Implements cBMDeckSection.ConcreteBoxGirderSloped
		Get
			If m_ConcreteBoxGirderSloped Is Nothing Then m_ConcreteBoxGirderSloped =
				New wBMDeckSectionConcreteBoxGirderSloped(
					SafeProp(Function(t) t.ConcreteBoxGirderSloped), OAPIVersionNumberGUI)
			Return m_ConcreteBoxGirderSloped
		End Get
	End Property

	Private ReadOnly Property ConcreteBoxGirderClipped() As cBMDeckSectionConcreteBoxGirderClipped _
		Implements cBMDeckSection.ConcreteBoxGirderClipped
		Get
			If m_ConcreteBoxGirderClipped Is Nothing Then m_ConcreteBoxGirderClipped =
				New wBMDeckSectionConcreteBoxGirderClipped(
					SafeProp(Function(t) t.ConcreteBoxGirderClipped), OAPIVersionNumberGUI)
			Return m_ConcreteBoxGirderClipped
		End Get
	End Property

	Private ReadOnly Property ConcreteBoxGirderRadius() As cBMDeckSectionConcreteBoxGirderRadius _
		Implements cBMDeckSection.ConcreteBoxGirderRadius
		Get
			If m_ConcreteBoxGirderRadius Is Nothing Then m_ConcreteBoxGirderRadius =
				New wBMDeckSectionConcreteBoxGirderRadius(
					SafeProp(Function(t) t.ConcreteBoxGirderRadius), OAPIVersionNumberGUI)
			Return m_ConcreteBoxGirderRadius
		End Get
	End Property

	Private ReadOnly Property ConcreteBoxGirderSlopedMax() As cBMDeckSectionConcreteBoxGirderSlopedMax _
		Implements cBMDeckSection.ConcreteBoxGirderSlopedMax
		Get
			If m_ConcreteBoxGirderSlopedMax Is Nothing Then m_ConcreteBoxGirderSlopedMax =
				New wBMDeckSectionConcreteBoxGirderSlopedMax(
					SafeProp(Function(t) t.ConcreteBoxGirderSlopedMax), OAPIVersionNumberGUI)
			Return m_ConcreteBoxGirderSlopedMax
		End Get
	End Property

	Private ReadOnly Property ConcreteBoxGirderAASHTOPCIASBI() As cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI _
		Implements cBMDeckSection.ConcreteBoxGirderAASHTOPCIASBI
		Get
			If m_ConcreteBoxGirderAASHTOPCIASBI Is Nothing Then m_ConcreteBoxGirderAASHTOPCIASBI =
				New wBMDeckSectionConcreteBoxGirderAASHTOPCIASBI(
					SafeProp(Function(t) t.ConcreteBoxGirderAASHTOPCIASBI), OAPIVersionNumberGUI)
			Return m_ConcreteBoxGirderAASHTOPCIASBI
		End Get
	End Property

	Private ReadOnly Property ConcreteBoxGirderAdvanced() As cBMDeckSectionConcreteBoxGirderAdvanced _
		Implements cBMDeckSection.ConcreteBoxGirderAdvanced
		Get
			If m_ConcreteBoxGirderAdvanced Is Nothing Then m_ConcreteBoxGirderAdvanced =
				New wBMDeckSectionConcreteBoxGirderAdvanced(
					SafeProp(Function(t) t.ConcreteBoxGirderAdvanced), OAPIVersionNumberGUI)
			Return m_ConcreteBoxGirderAdvanced
		End Get
	End Property

	Private ReadOnly Property User() As cBMDeckSectionUser Implements cBMDeckSection.User
		Get
			' Same lazy pattern as the properties above. The field is assigned only after
			' construction finishes, so if SafeProp or the constructor throws, the field stays
			' Nothing and the next read tries again.
			If m_User Is Nothing Then m_User = New wBMDeckSectionUser(SafeProp(Function(t) t.User), OAPIVersionNumberGUI)
			Return m_User
		End Get
	End Property

	Private ReadOnly Property ConcreteVoidedSlab As cBMDeckSectionConcreteVoidedSlab _
		Implements cBMDeckSection.ConcreteVoidedSlab
		Get
			' The version check runs before the cache test on every read. When it returns True the
			' property yields Nothing and neither builds nor stores a wrapper, so callers must
			' handle a Nothing result here, unlike the other child properties.
			If CheckVersionProperty(2.002, 0.0, 2.002, 0.0, 0.0) Then Return Nothing
			' Reached only when the check passes, so m_ConcreteVoidedSlab is filled only by a read
			' that got past it.
			If m_ConcreteVoidedSlab Is Nothing Then _
				m_ConcreteVoidedSlab = New wBMDeckSectionConcreteVoidedSlab(
					SafeProp(Function(t) t.ConcreteVoidedSlab), OAPIVersionNumberGUI)
			Return m_ConcreteVoidedSlab
		End Get
	End Property


	''' <summary>
	''' Count and the name-management methods below forward to the inner object and return its
	''' integer result unchanged. This wrapper adds no validation, so an empty or unknown Name is
	''' handled however the inner object handles it.
	''' </summary>
	Private Function Count() As Integer Implements cBMDeckSection.Count
		Return objInner.Count
	End Function

	Private Function Delete(ByVal Name As String) As Integer Implements cBMDeckSection.Delete
		Return objInner.Delete(Name)
	End Function

	Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMDeckSection.ChangeName
		Return objInner.ChangeName(Name, Newname)
	End Function

	''' <summary>
	''' NumberNames and both arrays are ByRef and handed straight to the inner call, so the count
	''' and arrays it writes reach the caller.
	''' </summary>
	Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef BridgeSectionType() As Integer) As Integer Implements cBMDeckSection.GetNameList
		Return objInner.GetNameList(NumberNames, MyName, BridgeSectionType)
	End Function

	''' <summary>
	''' Name is ByRef here and in AddCopy, so any value the inner call writes into it is returned to
	''' the caller's variable.
	''' </summary>
	Private Function AddNew(ByRef Name As String, ByVal BridgeSectionType As Integer) As Integer Implements cBMDeckSection.AddNew
		Return objInner.AddNew(Name, BridgeSectionType)
	End Function

	Private Function AddCopy(ByRef Name As String, ByVal BridgeSectionToCopy As String) As Integer Implements cBMDeckSection.AddCopy
		Return objInner.AddCopy(Name, BridgeSectionToCopy)
	End Function

	''' <summary>
	''' NewName is ByRef, so the name the inner call writes into it comes back to the caller.
	''' </summary>
	Private Function ConvertToUserSection(ByVal Name As String, ByRef NewName As String) As Integer Implements cBMDeckSection.ConvertToUserSection
		Return objInner.ConvertToUserSection(Name, NewName)
	End Function

	''' <summary>
	''' X and Y are outputs only, filled by the inner call through the ByRef parameters.
	''' </summary>
	Private Function GetReferencePoint(ByVal Name As String, ByRef X As Double, ByRef Y As Double) As Integer Implements cBMDeckSection.GetReferencePoint
		Return objInner.GetReferencePoint(Name, X, Y)
	End Function

	''' <summary>
	''' ErrorMessage comes back through ByRef; the integer result is the inner object's, unchanged.
	''' </summary>
	Private Function CheckParametricDeckSection(ByVal Name As String, ByRef ErrorMessage As String) As Integer Implements cBMDeckSection.CheckParametricDeckSection
		Return objInner.CheckParametricDeckSection(Name, ErrorMessage)
	End Function

	Private Function GetTopSlabProfileData(ByVal Name As String, ByRef ProfileType As Integer, ByRef LocationType1 As Integer, ByRef Location1 As Integer, ByRef Offset1 As Double, ByRef LocationType2 As Integer, ByRef Location2 As Integer, ByRef Offset2 As Double) As Integer Implements cBMDeckSection.GetTopSlabProfileData
		' When CheckVersionMethod returns True, the call returns -99 without touching the inner
		' object, leaving every ByRef output at whatever the caller passed in. Callers should test
		' for -99 before reading them.
		If CheckVersionMethod(2.002, 0.0, 2.002, 0.0, 0.0) Then Return -99
		Return objInner.GetTopSlabProfileData(Name, ProfileType, LocationType1, Location1, Offset1, LocationType2, Location2, Offset2)
	End Function

	Private Function SetTopSlabProfileData(ByVal Name As String, ByVal ProfileType As Integer, ByVal LocationType1 As Integer, ByVal Location1 As Integer, ByVal Offset1 As Double, ByVal LocationType2 As Integer, ByVal Location2 As Integer, ByVal Offset2 As Double) As Integer Implements cBMDeckSection.SetTopSlabProfileData
		' Same guard as the getter, so under a True check nothing is written to the inner object
		' and -99 is returned.
		If CheckVersionMethod(2.002, 0.0, 2.002, 0.0, 0.0) Then Return -99
		Return objInner.SetTopSlabProfileData(Name, ProfileType, LocationType1, Location1, Offset1, LocationType2, Location2, Offset2)
	End Function


	''' <summary>
	''' Only hands the inner object and version to cWrapper. No child wrapper is built here, which
	''' is why each child property creates its own on first use.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
