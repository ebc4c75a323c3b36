' Declares the COM contract for automatic wind settings on bridge items identified by Name. Each
' method has paired Get and Set functions: setters take values ByVal, and getters return them
' ByRef. A separate group of functions reads or writes the wind angles with their coefficients and
' the automatic live-load reference. Every function returns an Integer, and the Guid and DispId
' attributes fix the identity of the interface and of each member for COM clients.
Imports System.Runtime.InteropServices

''' <summary>
''' This interface has its own Guid and its own DispId numbering, separate from cAutoWind. The same
''' numbers can appear in both without conflict.
''' </summary>
<Guid("A3E0D66B-0F66-4F27-A7C0-FC04EB76E46D")> _
Public Interface cAutoWindBridge

    ''' <summary>
    ''' The 2020 members come first in the file but carry the highest DispIds, 16 and 17, so
    ''' numbering does not follow declaration order. Parameter shape matches GetAASHTO2018.
    ''' </summary>
    <DispId(16)> _
    Function GetAASHTO2020(ByVal Name As String, ByRef LimitState As Integer, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef SubZProgCalc As Boolean, ByRef SubstructureZ As Double, ByRef WindSpeed As Double, ByRef ExposureCategory As Integer, ByRef G As Double, ByRef CdSuper As Double, ByRef CdSub As Double) As Integer

    <DispId(1)> _
    Function GetAASHTO2018(ByVal Name As String, ByRef LimitState As Integer, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef SubZProgCalc As Boolean, ByRef SubstructureZ As Double, ByRef WindSpeed As Double, ByRef ExposureCategory As Integer, ByRef G As Double, ByRef CdSuper As Double, ByRef CdSub As Double) As Integer

    ''' <summary>
    ''' Angles, TranCoeff and LongCoeff are returned as arrays, and NumberAngles gives their count.
    ''' SymmetricTran, SymmetricLong and UserDefined are returned with them.
    ''' </summary>
    <DispId(2)> _
    Function GetAngles(ByVal Name As String, ByRef SymmetricTran As Boolean, ByRef SymmetricLong As Boolean, ByRef UserDefined As Boolean, ByRef NumberAngles As Integer, ByRef Angles() As Double, ByRef TranCoeff() As Double, ByRef LongCoeff() As Double) As Integer

	<DispId(3)> _
	Function GetAutoLiveLoad(ByVal Name As String, ByRef RefLoadPat As String, ByRef Height As Double) As Integer

	''' <summary>
	''' Adds LLHeight after Height. Its setter counterpart SetAutoLiveLoad_1 uses DispId 15, not 14.
	''' </summary>
	<DispId(14)> _
	Function GetAutoLiveLoad_1(ByVal Name As String, ByRef RefLoadPat As String, ByRef Height As Double, ByRef LLHeight As Double) As Integer

	''' <summary>
	''' This method has no SubZProgCalc or SubstructureZ. Instead it adds CeProgCalc with Ce,
	''' separate ChStructure and ChLiveLoad, and Cv.
	''' </summary>
	<DispId(4)> _
	Function GetCSAS614(ByVal Name As String, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef q As Double, ByRef Cg As Double, ByRef CeProgCalc As Boolean, ByRef Ce As Double, ByRef ChStructure As Double, ByRef ChLiveLoad As Double, ByRef Cv As Double) As Integer

    <DispId(5)> _
    Function GetEurocode12005(ByVal Name As String, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef SubZProgCalc As Boolean, ByRef SubstructureZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef k1 As Double, ByRef Rho As Double, ByRef Cfx As Double, ByRef CfzUp As Double) As Integer

	<DispId(12)> _
	Function GetIRC62017(ByVal Name As String, ByRef Superstructure As Boolean, ByRef Substructure As Boolean, ByRef Vertical As Boolean, ByRef GroundElevation As Double, ByRef SuperZProgCalc As Boolean, ByRef SuperstructureZ As Double, ByRef SubZProgCalc As Boolean, ByRef SubstructureZ As Double, ByRef vb As Double, ByRef Terrain As Integer, ByRef G As Double, ByRef CDSuper As Double, ByRef CDSub As Double, ByRef CL As Double) As Integer


	<DispId(17)> _
    Function SetAASHTO2020(ByVal Name As String, ByVal LimitState As Integer, ByVal Superstructure As Boolean, ByVal Substructure As Boolean, ByVal Vertical As Boolean, ByVal GroundElevation As Double, ByVal SuperZProgCalc As Boolean, ByVal SuperstructureZ As Double, ByVal SubZProgCalc As Boolean, ByVal SubstructureZ As Double, ByVal WindSpeed As Double, ByVal ExposureCategory As Integer, ByVal G As Double, ByVal CdSuper As Double, ByVal CdSub As Double) As Integer

    <DispId(6)> _
    Function SetAASHTO2018(ByVal Name As String, ByVal LimitState As Integer, ByVal Superstructure As Boolean, ByVal Substructure As Boolean, ByVal Vertical As Boolean, ByVal GroundElevation As Double, ByVal SuperZProgCalc As Boolean, ByVal SuperstructureZ As Double, ByVal SubZProgCalc As Boolean, ByVal SubstructureZ As Double, ByVal WindSpeed As Double, ByVal ExposureCategory As Integer, ByVal G As Double, ByVal CdSuper As Double, ByVal CdSub As Double) As Integer

    ''' <summary>
    ''' The arrays stay ByRef even on this setter, so the caller's arrays are passed by reference
    ''' together with NumberAngles.
    ''' </summary>
    <DispId(7)> _
    Function SetAngles(ByVal Name As String, ByVal SymmetricTran As Boolean, ByVal SymmetricLong As Boolean, ByVal UserDefined As Boolean, ByVal NumberAngles As Integer, ByRef Angles() As Double, ByRef TranCoeff() As Double, ByRef LongCoeff() As Double) As Integer

    <DispId(8)> _
    Function SetAutoLiveLoad(ByVal Name As String, ByVal RefLoadPat As String, ByVal Height As Double) As Integer

	<DispId(9)> _
	Function SetCSAS614(ByVal Name As String, ByVal Superstructure As Boolean, ByVal Substructure As Boolean, ByVal Vertical As Boolean, ByVal GroundElevation As Double, ByVal SuperZProgCalc As Boolean, ByVal SuperstructureZ As Double, ByVal q As Double, ByVal Cg As Double, ByVal CeProgCalc As Boolean, ByVal Ce As Double, ByVal ChStructure As Double, ByVal ChLiveLoad As Double, ByVal Cv As Double) As Integer

	<DispId(10)> _
    Function SetEurocode12005(ByVal Name As String, ByVal Superstructure As Boolean, ByVal Substructure As Boolean, ByVal Vertical As Boolean, ByVal GroundElevation As Double, ByVal SuperZProgCalc As Boolean, ByVal SuperstructureZ As Double, ByVal SubZProgCalc As Boolean, ByVal SubstructureZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal k1 As Double, ByVal Rho As Double, ByVal Cfx As Double, ByVal CfzUp As Double) As Integer

	<DispId(13)> _
	Function SetIRC62017(ByVal Name As String, ByVal Superstructure As Boolean, ByVal Substructure As Boolean, ByVal Vertical As Boolean, ByVal GroundElevation As Double, ByVal SuperZProgCalc As Boolean, ByVal SuperstructureZ As Double, ByVal SubZProgCalc As Boolean, ByVal SubstructureZ As Double, ByVal vb As Double, ByVal Terrain As Integer, ByVal G As Double, ByVal CDSuper As Double, ByVal CDSub As Double, ByVal CL As Double) As Integer


	''' <summary>
	''' Takes only Name, and no getter mirrors it.
	''' </summary>
	<DispId(11)> _
	Function SetNoneLiveLoad(ByVal Name As String) As Integer

	''' <summary>
	''' Appends LLHeight to SetAutoLiveLoad's arguments and keeps a separate DispId, so the
	''' three-argument form stays callable.
	''' </summary>
	<DispId(15)> _
	Function SetAutoLiveLoad_1(ByVal Name As String, ByVal RefLoadPat As String, ByVal Height As Double, ByVal LLHeight As Double) As Integer

End Interface
