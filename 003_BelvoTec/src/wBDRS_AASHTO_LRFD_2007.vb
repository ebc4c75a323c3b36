' Adapts an inner object to the cBDRS_AASHTO_LRFD_2007 interface by holding it in the cWrapper
' base and answering every interface call through it. The four Get and Set functions pass their
' arguments straight to ObjInner and return its Integer result unchanged, with read values coming
' back through ByRef parameters. Each property builds a child wrapper around the matching
' sub-object of the inner object on first read, stores it in a private field, and returns that
' same instance afterwards. Three properties, SteelICompASMRating, SteelICompLFMStrengthRating and
' SteelICompLFMServiceRating, first ask CheckVersionProperty and can yield Nothing.
Option Strict On
Option Explicit On

''' <summary>
''' Friend keeps the class inside its assembly, and every member that implements the interface is
''' Private. Outside code therefore reaches these members only through a reference typed as
''' cBDRS_AASHTO_LRFD_2007. The generic argument to cWrapper names the same interface this class
''' implements.
''' </summary>
Friend Class wBDRS_AASHTO_LRFD_2007
	Inherits cWrapper(Of cBDRS_AASHTO_LRFD_2007)
	Implements cBDRS_AASHTO_LRFD_2007
	
	''' <summary>
	''' Reads the check type stored under RequestName. Because CheckType is ByRef, the inner call
	''' writes straight into the caller's variable. The Integer the caller receives is whatever the
	''' inner call returned, with no translation here.
	''' </summary>
	Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_AASHTO_LRFD_2007.GetCheckType
		' No argument checking happens before forwarding, so a Nothing or unknown RequestName is
		' handled entirely by the inner object.
		Return ObjInner.GetCheckType(RequestName, CheckType)
	End Function

	''' <summary>
	''' Item picks which live load distribution entry under RequestName is read into Value. This
	''' wrapper applies no range check to Item, so an out-of-range index gets whatever result or
	''' exception the inner object produces.
	''' </summary>
	Private Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AASHTO_LRFD_2007.GetLiveLoadDistrib
		' Value is passed on ByRef, so the double written by the inner object reaches the caller
		' without an intermediate copy in this class.
		Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
	End Function

	''' <summary>
	''' Write counterpart of GetCheckType. CheckType goes by value, so only the Integer result comes
	''' back. This class keeps no copy of the value, so a later GetCheckType sees it only as far as
	''' the inner object stored it.
	''' </summary>
	Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_AASHTO_LRFD_2007.SetCheckType
		Return ObjInner.SetCheckType(RequestName, CheckType)
	End Function

	''' <summary>
	''' Write counterpart of GetLiveLoadDistrib, addressed by the same RequestName and Item pair.
	''' Nothing is cached or validated here before the inner call.
	''' </summary>
	Private Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AASHTO_LRFD_2007.SetLiveLoadDistrib
		Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
	End Function

	''' <summary>
	''' The only constructor, and it takes the inner object as Object. It hands both arguments to
	''' the base unchanged and sets no field of its own. As a result, every cached child wrapper
	''' below starts as Nothing and is built only when its property is first read.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
#Region "Wrapper Variables"

	''' <summary>
	''' Cache for the ConcBoxFlexure child. It is Nothing until the first read and then holds the
	''' one wrapper returned for the rest of this object's life. No code in this class clears it, so
	''' the wrapper stays bound to the sub-object fetched on that first read.
	''' </summary>
	Private m_ConcBoxFlexure As wBDRS_AA_L_07_CBoxFlex	
	''' <summary>
	''' Every ungated property below follows this pattern: test the cache, build and store a wrapper
	''' on a miss, then return the field. Properties can be read in any order, because each one
	''' builds only its own child and none relies on another having run first.
	''' </summary>
	Private ReadOnly Property ConcBoxFlexure() As cBDRS_AA_L_07_CBoxFlex Implements cBDRS_AASHTO_LRFD_2007.ConcBoxFlexure
		Get
			' Cache hit. On the first read the field is Nothing, so the next line runs. On a
			' second read the field is set and the same instance returns here, without asking the
			' inner object again.
			If m_ConcBoxFlexure IsNot Nothing Then Return m_ConcBoxFlexure
			' The lambda reads ConcBoxFlexure from the inner object through the base class's
			' SafeProp helper rather than directly from ObjInner. Its result is wrapped together
			' with OAPIVersionNumberGUI, the second argument every child here is built with.
			' Storing the wrapper before returning it is what makes later reads hit the cache.
			m_ConcBoxFlexure = New wBDRS_AA_L_07_CBoxFlex(SafeProp(Of cBDRS_AA_L_07_CBoxFlex)(Function(t) t.ConcBoxFlexure), OAPIVersionNumberGUI)
			' Under Option Strict On the field converts to the interface return type only by
			' widening, so the child wrapper type must implement the interface it is returned as.
			' A New expression never yields Nothing, so ungated getters never return Nothing,
			' whatever SafeProp produced.
			Return m_ConcBoxFlexure
		End Get
	End Property

	''' <summary>
	''' The rating child gets its own field, so reading ConcBoxFlexure does not build this wrapper,
	''' and reading this property does not build that one.
	''' </summary>
	Private m_ConcBoxFlexureRating As wBDRS_AA_L_07_CBoxFlexRt	
	Private ReadOnly Property ConcBoxFlexureRating() As cBDRS_AA_L_07_CBoxFlexRt Implements cBDRS_AASHTO_LRFD_2007.ConcBoxFlexureRating
		Get
			If m_ConcBoxFlexureRating IsNot Nothing Then Return m_ConcBoxFlexureRating
			m_ConcBoxFlexureRating = New wBDRS_AA_L_07_CBoxFlexRt(SafeProp(Of cBDRS_AA_L_07_CBoxFlexRt)(Function(t) t.ConcBoxFlexureRating), OAPIVersionNumberGUI)
			Return m_ConcBoxFlexureRating
		End Get
	End Property

	''' <summary>
	''' Cached exactly like ConcBoxFlexure. Its wrapper is created on the first read of
	''' ConcBoxMinBarRating and reused after that.
	''' </summary>
	Private m_ConcBoxMinBarRating As wBDRS_AA_L_07_CBoxMinBarRt	
	Private ReadOnly Property ConcBoxMinBarRating() As cBDRS_AA_L_07_CBoxMinBarRt Implements cBDRS_AASHTO_LRFD_2007.ConcBoxMinBarRating
		Get
			If m_ConcBoxMinBarRating IsNot Nothing Then Return m_ConcBoxMinBarRating
			m_ConcBoxMinBarRating = New wBDRS_AA_L_07_CBoxMinBarRt(SafeProp(Of cBDRS_AA_L_07_CBoxMinBarRt)(Function(t) t.ConcBoxMinBarRating), OAPIVersionNumberGUI)
			Return m_ConcBoxMinBarRating
		End Get
	End Property

	''' <summary>
	''' Holds the ConcBoxPrincipal child once built. Like every cache field here, it is never reset,
	''' so a changed inner sub-object would not be picked up after the first read.
	''' </summary>
	Private m_ConcBoxPrincipal As wBDRS_AA_L_07_CBoxPrin	
	Private ReadOnly Property ConcBoxPrincipal() As cBDRS_AA_L_07_CBoxPrin Implements cBDRS_AASHTO_LRFD_2007.ConcBoxPrincipal
		Get
			If m_ConcBoxPrincipal IsNot Nothing Then Return m_ConcBoxPrincipal
			m_ConcBoxPrincipal = New wBDRS_AA_L_07_CBoxPrin(SafeProp(Of cBDRS_AA_L_07_CBoxPrin)(Function(t) t.ConcBoxPrincipal), OAPIVersionNumberGUI)
			Return m_ConcBoxPrincipal
		End Get
	End Property

	''' <summary>
	''' ConcBoxShear and ConcBoxShearRating use separate fields and separate child types, so each is
	''' created independently on its own first read.
	''' </summary>
	Private m_ConcBoxShear As wBDRS_AA_L_07_CBoxShear	
	Private ReadOnly Property ConcBoxShear() As cBDRS_AA_L_07_CBoxShear Implements cBDRS_AASHTO_LRFD_2007.ConcBoxShear
		Get
			If m_ConcBoxShear IsNot Nothing Then Return m_ConcBoxShear
			m_ConcBoxShear = New wBDRS_AA_L_07_CBoxShear(SafeProp(Of cBDRS_AA_L_07_CBoxShear)(Function(t) t.ConcBoxShear), OAPIVersionNumberGUI)
			Return m_ConcBoxShear
		End Get
	End Property

	Private m_ConcBoxShearRating As wBDRS_AA_L_07_CBoxShearRt	
	Private ReadOnly Property ConcBoxShearRating() As cBDRS_AA_L_07_CBoxShearRt Implements cBDRS_AASHTO_LRFD_2007.ConcBoxShearRating
		Get
			If m_ConcBoxShearRating IsNot Nothing Then Return m_ConcBoxShearRating
			m_ConcBoxShearRating = New wBDRS_AA_L_07_CBoxShearRt(SafeProp(Of cBDRS_AA_L_07_CBoxShearRt)(Function(t) t.ConcBoxShearRating), OAPIVersionNumberGUI)
			Return m_ConcBoxShearRating
		End Get
	End Property

	''' <summary>
	''' The ConcBoxStress cache follows the same rule. The first read pays the cost of SafeProp and
	''' construction, and later reads cost one Nothing test.
	''' </summary>
	Private m_ConcBoxStress As wBDRS_AA_L_07_CBoxStress	
	Private ReadOnly Property ConcBoxStress() As cBDRS_AA_L_07_CBoxStress Implements cBDRS_AASHTO_LRFD_2007.ConcBoxStress
		Get
			If m_ConcBoxStress IsNot Nothing Then Return m_ConcBoxStress
			m_ConcBoxStress = New wBDRS_AA_L_07_CBoxStress(SafeProp(Of cBDRS_AA_L_07_CBoxStress)(Function(t) t.ConcBoxStress), OAPIVersionNumberGUI)
			Return m_ConcBoxStress
		End Get
	End Property

	''' <summary>
	''' Cache for the ConcBoxTendon child, built through the same SafeProp lambda pattern as the
	''' others.
	''' </summary>
	Private m_ConcBoxTendon As wBDRS_AA_L_07_CBoxTendon	
	Private ReadOnly Property ConcBoxTendon() As cBDRS_AA_L_07_CBoxTendon Implements cBDRS_AASHTO_LRFD_2007.ConcBoxTendon
		Get
			If m_ConcBoxTendon IsNot Nothing Then Return m_ConcBoxTendon
			m_ConcBoxTendon = New wBDRS_AA_L_07_CBoxTendon(SafeProp(Of cBDRS_AA_L_07_CBoxTendon)(Function(t) t.ConcBoxTendon), OAPIVersionNumberGUI)
			Return m_ConcBoxTendon
		End Get
	End Property

	''' <summary>
	''' The ConcBox2 members have their own fields and child types, separate from the ConcBox ones
	''' with the same suffix. Reading ConcBoxFlexure never fills this field, and reading
	''' ConcBox2Flexure never fills that one.
	''' </summary>
	Private m_ConcBox2Flexure As wBDRS_AA_L_07_CBox2Flex	
	Private ReadOnly Property ConcBox2Flexure() As cBDRS_AA_L_07_CBox2Flex Implements cBDRS_AASHTO_LRFD_2007.ConcBox2Flexure
		Get
			If m_ConcBox2Flexure IsNot Nothing Then Return m_ConcBox2Flexure
			' The lambda selects ConcBox2Flexure on the inner object, so each wrapper is tied to
			' the inner property of the same name.
			m_ConcBox2Flexure = New wBDRS_AA_L_07_CBox2Flex(SafeProp(Of cBDRS_AA_L_07_CBox2Flex)(Function(t) t.ConcBox2Flexure), OAPIVersionNumberGUI)
			Return m_ConcBox2Flexure
		End Get
	End Property

	Private m_ConcBox2FlexureRating As wBDRS_AA_L_07_CBox2FlexRt	
	Private ReadOnly Property ConcBox2FlexureRating() As cBDRS_AA_L_07_CBox2FlexRt Implements cBDRS_AASHTO_LRFD_2007.ConcBox2FlexureRating
		Get
			If m_ConcBox2FlexureRating IsNot Nothing Then Return m_ConcBox2FlexureRating
			m_ConcBox2FlexureRating = New wBDRS_AA_L_07_CBox2FlexRt(SafeProp(Of cBDRS_AA_L_07_CBox2FlexRt)(Function(t) t.ConcBox2FlexureRating), OAPIVersionNumberGUI)
			Return m_ConcBox2FlexureRating
		End Get
	End Property

	Private m_ConcBox2MinBarRating As wBDRS_AA_L_07_CBox2MinBarRt	
	Private ReadOnly Property ConcBox2MinBarRating() As cBDRS_AA_L_07_CBox2MinBarRt Implements cBDRS_AASHTO_LRFD_2007.ConcBox2MinBarRating
		Get
			If m_ConcBox2MinBarRating IsNot Nothing Then Return m_ConcBox2MinBarRating
			m_ConcBox2MinBarRating = New wBDRS_AA_L_07_CBox2MinBarRt(SafeProp(Of cBDRS_AA_L_07_CBox2MinBarRt)(Function(t) t.ConcBox2MinBarRating), OAPIVersionNumberGUI)
			Return m_ConcBox2MinBarRating
		End Get
	End Property

	''' <summary>
	''' Same lazy cache as above, used for ConcBox2Shear. The paired rating wrapper further down has
	''' a separate field.
	''' </summary>
	Private m_ConcBox2Shear As wBDRS_AA_L_07_CBox2Shear	
	Private ReadOnly Property ConcBox2Shear() As cBDRS_AA_L_07_CBox2Shear Implements cBDRS_AASHTO_LRFD_2007.ConcBox2Shear
		Get
			If m_ConcBox2Shear IsNot Nothing Then Return m_ConcBox2Shear
			m_ConcBox2Shear = New wBDRS_AA_L_07_CBox2Shear(SafeProp(Of cBDRS_AA_L_07_CBox2Shear)(Function(t) t.ConcBox2Shear), OAPIVersionNumberGUI)
			Return m_ConcBox2Shear
		End Get
	End Property

	Private m_ConcBox2ShearRating As wBDRS_AA_L_07_CBox2ShearRt	
	Private ReadOnly Property ConcBox2ShearRating() As cBDRS_AA_L_07_CBox2ShearRt Implements cBDRS_AASHTO_LRFD_2007.ConcBox2ShearRating
		Get
			If m_ConcBox2ShearRating IsNot Nothing Then Return m_ConcBox2ShearRating
			m_ConcBox2ShearRating = New wBDRS_AA_L_07_CBox2ShearRt(SafeProp(Of cBDRS_AA_L_07_CBox2ShearRt)(Function(t) t.ConcBox2ShearRating), OAPIVersionNumberGUI)
			Return m_ConcBox2ShearRating
		End Get
	End Property

	''' <summary>
	''' Last of the ConcBox2 group declared here. ConcBox2ServiceRating is declared near the end of
	''' the region with the other service ratings, and it caches on its own as well.
	''' </summary>
	Private m_ConcBox2Stress As wBDRS_AA_L_07_CBox2Stress	
	Private ReadOnly Property ConcBox2Stress() As cBDRS_AA_L_07_CBox2Stress Implements cBDRS_AASHTO_LRFD_2007.ConcBox2Stress
		Get
			If m_ConcBox2Stress IsNot Nothing Then Return m_ConcBox2Stress
			m_ConcBox2Stress = New wBDRS_AA_L_07_CBox2Stress(SafeProp(Of cBDRS_AA_L_07_CBox2Stress)(Function(t) t.ConcBox2Stress), OAPIVersionNumberGUI)
			Return m_ConcBox2Stress
		End Get
	End Property

	''' <summary>
	''' The ConcTBeam members start here. Each one keeps the same first-read construction and
	''' permanent caching as the box members.
	''' </summary>
	Private m_ConcTBeamFlexure As wBDRS_AA_L_07_CTBeamFlex	
	Private ReadOnly Property ConcTBeamFlexure() As cBDRS_AA_L_07_CTBeamFlex Implements cBDRS_AASHTO_LRFD_2007.ConcTBeamFlexure
		Get
			If m_ConcTBeamFlexure IsNot Nothing Then Return m_ConcTBeamFlexure
			m_ConcTBeamFlexure = New wBDRS_AA_L_07_CTBeamFlex(SafeProp(Of cBDRS_AA_L_07_CTBeamFlex)(Function(t) t.ConcTBeamFlexure), OAPIVersionNumberGUI)
			Return m_ConcTBeamFlexure
		End Get
	End Property

	Private m_ConcTBeamShear As wBDRS_AA_L_07_CTBeamShear	
	Private ReadOnly Property ConcTBeamShear() As cBDRS_AA_L_07_CTBeamShear Implements cBDRS_AASHTO_LRFD_2007.ConcTBeamShear
		Get
			If m_ConcTBeamShear IsNot Nothing Then Return m_ConcTBeamShear
			m_ConcTBeamShear = New wBDRS_AA_L_07_CTBeamShear(SafeProp(Of cBDRS_AA_L_07_CTBeamShear)(Function(t) t.ConcTBeamShear), OAPIVersionNumberGUI)
			Return m_ConcTBeamShear
		End Get
	End Property

	''' <summary>
	''' ConcTBeamStress is declared before ConcTBeamFlexureRating. Declaration order has no effect,
	''' because each getter is evaluated only when read.
	''' </summary>
	Private m_ConcTBeamStress As wBDRS_AA_L_07_CTBeamStress	
	Private ReadOnly Property ConcTBeamStress() As cBDRS_AA_L_07_CTBeamStress Implements cBDRS_AASHTO_LRFD_2007.ConcTBeamStress
		Get
			If m_ConcTBeamStress IsNot Nothing Then Return m_ConcTBeamStress
			m_ConcTBeamStress = New wBDRS_AA_L_07_CTBeamStress(SafeProp(Of cBDRS_AA_L_07_CTBeamStress)(Function(t) t.ConcTBeamStress), OAPIVersionNumberGUI)
			Return m_ConcTBeamStress
		End Get
	End Property

	Private m_ConcTBeamFlexureRating As wBDRS_AA_L_07_CTBeamFlexRt	
	Private ReadOnly Property ConcTBeamFlexureRating() As cBDRS_AA_L_07_CTBeamFlexRt Implements cBDRS_AASHTO_LRFD_2007.ConcTBeamFlexureRating
		Get
			If m_ConcTBeamFlexureRating IsNot Nothing Then Return m_ConcTBeamFlexureRating
			m_ConcTBeamFlexureRating = New wBDRS_AA_L_07_CTBeamFlexRt(SafeProp(Of cBDRS_AA_L_07_CTBeamFlexRt)(Function(t) t.ConcTBeamFlexureRating), OAPIVersionNumberGUI)
			Return m_ConcTBeamFlexureRating
		End Get
	End Property

	Private m_ConcTBeamMinBarRating As wBDRS_AA_L_07_CTBeamMinBarRt	
	Private ReadOnly Property ConcTBeamMinBarRating() As cBDRS_AA_L_07_CTBeamMinBarRt Implements cBDRS_AASHTO_LRFD_2007.ConcTBeamMinBarRating
		Get
			If m_ConcTBeamMinBarRating IsNot Nothing Then Return m_ConcTBeamMinBarRating
			m_ConcTBeamMinBarRating = New wBDRS_AA_L_07_CTBeamMinBarRt(SafeProp(Of cBDRS_AA_L_07_CTBeamMinBarRt)(Function(t) t.ConcTBeamMinBarRating), OAPIVersionNumberGUI)
			Return m_ConcTBeamMinBarRating
		End Get
	End Property

	Private m_ConcTBeamShearRating As wBDRS_AA_L_07_CTBeamShearRt	
	Private ReadOnly Property ConcTBeamShearRating() As cBDRS_AA_L_07_CTBeamShearRt Implements cBDRS_AASHTO_LRFD_2007.ConcTBeamShearRating
		Get
			If m_ConcTBeamShearRating IsNot Nothing Then Return m_ConcTBeamShearRating
			m_ConcTBeamShearRating = New wBDRS_AA_L_07_CTBeamShearRt(SafeProp(Of cBDRS_AA_L_07_CTBeamShearRt)(Function(t) t.ConcTBeamShearRating), OAPIVersionNumberGUI)
			Return m_ConcTBeamShearRating
		End Get
	End Property

	''' <summary>
	''' Cache for the ConcTBeamServiceRating child. It is the one service rating declared inside its
	''' own group rather than with those at the end of the region.
	''' </summary>
	Private m_ConcTBeamServiceRating As wBDRS_AA_L_07_CTBeamServiceRt	
	Private ReadOnly Property ConcTBeamServiceRating() As cBDRS_AA_L_07_CTBeamServiceRt Implements cBDRS_AASHTO_LRFD_2007.ConcTBeamServiceRating
		Get
			If m_ConcTBeamServiceRating IsNot Nothing Then Return m_ConcTBeamServiceRating
			m_ConcTBeamServiceRating = New wBDRS_AA_L_07_CTBeamServiceRt(SafeProp(Of cBDRS_AA_L_07_CTBeamServiceRt)(Function(t) t.ConcTBeamServiceRating), OAPIVersionNumberGUI)
			Return m_ConcTBeamServiceRating
		End Get
	End Property

	''' <summary>
	''' The PrecastComp members start here. Their child wrapper types use the PCC and PCComp
	''' prefixes as they stand, but each one pairs with the PrecastComp property of the matching
	''' name.
	''' </summary>
	Private m_PrecastCompFlexure As wBDRS_AA_L_07_PCCompFlex	
	Private ReadOnly Property PrecastCompFlexure() As cBDRS_AA_L_07_PCCompFlex Implements cBDRS_AASHTO_LRFD_2007.PrecastCompFlexure
		Get
			If m_PrecastCompFlexure IsNot Nothing Then Return m_PrecastCompFlexure
			m_PrecastCompFlexure = New wBDRS_AA_L_07_PCCompFlex(SafeProp(Of cBDRS_AA_L_07_PCCompFlex)(Function(t) t.PrecastCompFlexure), OAPIVersionNumberGUI)
			Return m_PrecastCompFlexure
		End Get
	End Property

	Private m_PrecastCompFlexureRating As wBDRS_AA_L_07_PCCFlexRt	
	Private ReadOnly Property PrecastCompFlexureRating() As cBDRS_AA_L_07_PCCFlexRt Implements cBDRS_AASHTO_LRFD_2007.PrecastCompFlexureRating
		Get
			If m_PrecastCompFlexureRating IsNot Nothing Then Return m_PrecastCompFlexureRating
			m_PrecastCompFlexureRating = New wBDRS_AA_L_07_PCCFlexRt(SafeProp(Of cBDRS_AA_L_07_PCCFlexRt)(Function(t) t.PrecastCompFlexureRating), OAPIVersionNumberGUI)
			Return m_PrecastCompFlexureRating
		End Get
	End Property

	Private m_PrecastCompMinBarRating As wBDRS_AA_L_07_PCCMinBarRt	
	Private ReadOnly Property PrecastCompMinBarRating() As cBDRS_AA_L_07_PCCMinBarRt Implements cBDRS_AASHTO_LRFD_2007.PrecastCompMinBarRating
		Get
			If m_PrecastCompMinBarRating IsNot Nothing Then Return m_PrecastCompMinBarRating
			m_PrecastCompMinBarRating = New wBDRS_AA_L_07_PCCMinBarRt(SafeProp(Of cBDRS_AA_L_07_PCCMinBarRt)(Function(t) t.PrecastCompMinBarRating), OAPIVersionNumberGUI)
			Return m_PrecastCompMinBarRating
		End Get
	End Property

	Private m_PrecastCompShear As wBDRS_AA_L_07_PCCompShear	
	Private ReadOnly Property PrecastCompShear() As cBDRS_AA_L_07_PCCompShear Implements cBDRS_AASHTO_LRFD_2007.PrecastCompShear
		Get
			If m_PrecastCompShear IsNot Nothing Then Return m_PrecastCompShear
			m_PrecastCompShear = New wBDRS_AA_L_07_PCCompShear(SafeProp(Of cBDRS_AA_L_07_PCCompShear)(Function(t) t.PrecastCompShear), OAPIVersionNumberGUI)
			Return m_PrecastCompShear
		End Get
	End Property

	''' <summary>
	''' Cached the same way as its siblings. The lambda reads PrecastCompPrincipal from the inner
	''' object.
	''' </summary>
	Private m_PrecastCompPrincipal As wBDRS_AA_L_07_PCCompPrincipal	
	Private ReadOnly Property PrecastCompPrincipal() As cBDRS_AA_L_07_PCCompPrincipal Implements cBDRS_AASHTO_LRFD_2007.PrecastCompPrincipal
		Get
			If m_PrecastCompPrincipal IsNot Nothing Then Return m_PrecastCompPrincipal
			m_PrecastCompPrincipal = New wBDRS_AA_L_07_PCCompPrincipal(SafeProp(Of cBDRS_AA_L_07_PCCompPrincipal)(Function(t) t.PrecastCompPrincipal), OAPIVersionNumberGUI)
			Return m_PrecastCompPrincipal
		End Get
	End Property

	Private m_PrecastCompShearRating As wBDRS_AA_L_07_PCCShearRt	
	Private ReadOnly Property PrecastCompShearRating() As cBDRS_AA_L_07_PCCShearRt Implements cBDRS_AASHTO_LRFD_2007.PrecastCompShearRating
		Get
			If m_PrecastCompShearRating IsNot Nothing Then Return m_PrecastCompShearRating
			m_PrecastCompShearRating = New wBDRS_AA_L_07_PCCShearRt(SafeProp(Of cBDRS_AA_L_07_PCCShearRt)(Function(t) t.PrecastCompShearRating), OAPIVersionNumberGUI)
			Return m_PrecastCompShearRating
		End Get
	End Property

	Private m_PrecastCompStress As wBDRS_AA_L_07_PCCompStress	
	Private ReadOnly Property PrecastCompStress() As cBDRS_AA_L_07_PCCompStress Implements cBDRS_AASHTO_LRFD_2007.PrecastCompStress
		Get
			If m_PrecastCompStress IsNot Nothing Then Return m_PrecastCompStress
			m_PrecastCompStress = New wBDRS_AA_L_07_PCCompStress(SafeProp(Of cBDRS_AA_L_07_PCCompStress)(Function(t) t.PrecastCompStress), OAPIVersionNumberGUI)
			Return m_PrecastCompStress
		End Get
	End Property

	''' <summary>
	''' The SteelIComp members start here. Most follow the plain lazy pattern; the three further
	''' down add a version check before the cache.
	''' </summary>
	Private m_SteelICompConstruct As wBDRS_AA_L_07_SICompConstr	
	Private ReadOnly Property SteelICompConstruct() As cBDRS_AA_L_07_SICompConstr Implements cBDRS_AASHTO_LRFD_2007.SteelICompConstruct
		Get
			If m_SteelICompConstruct IsNot Nothing Then Return m_SteelICompConstruct
			m_SteelICompConstruct = New wBDRS_AA_L_07_SICompConstr(SafeProp(Of cBDRS_AA_L_07_SICompConstr)(Function(t) t.SteelICompConstruct), OAPIVersionNumberGUI)
			Return m_SteelICompConstruct
		End Get
	End Property

	''' <summary>
	''' Holds the child for SteelICompConstructNonStgd, separate from the SteelICompConstruct cache
	''' above it.
	''' </summary>
	Private m_SteelICompConstructNonStgd As wBDRS_AA_L_07_SICompConstNS	
	Private ReadOnly Property SteelICompConstructNonStgd() As cBDRS_AA_L_07_SICompConstNS Implements cBDRS_AASHTO_LRFD_2007.SteelICompConstructNonStgd
		Get
			If m_SteelICompConstructNonStgd IsNot Nothing Then Return m_SteelICompConstructNonStgd
			m_SteelICompConstructNonStgd = New wBDRS_AA_L_07_SICompConstNS(SafeProp(Of cBDRS_AA_L_07_SICompConstNS)(Function(t) t.SteelICompConstructNonStgd), OAPIVersionNumberGUI)
			Return m_SteelICompConstructNonStgd
		End Get
	End Property

	Private m_SteelICompService As wBDRS_AA_L_07_SICompServ	
	Private ReadOnly Property SteelICompService() As cBDRS_AA_L_07_SICompServ Implements cBDRS_AASHTO_LRFD_2007.SteelICompService
		Get
			If m_SteelICompService IsNot Nothing Then Return m_SteelICompService
			m_SteelICompService = New wBDRS_AA_L_07_SICompServ(SafeProp(Of cBDRS_AA_L_07_SICompServ)(Function(t) t.SteelICompService), OAPIVersionNumberGUI)
			Return m_SteelICompService
		End Get
	End Property

	Private m_SteelICompFatigue As wBDRS_AA_L_07_SICompFatig	
	Private ReadOnly Property SteelICompFatigue() As cBDRS_AA_L_07_SICompFatig Implements cBDRS_AASHTO_LRFD_2007.SteelICompFatigue
		Get
			If m_SteelICompFatigue IsNot Nothing Then Return m_SteelICompFatigue
			m_SteelICompFatigue = New wBDRS_AA_L_07_SICompFatig(SafeProp(Of cBDRS_AA_L_07_SICompFatig)(Function(t) t.SteelICompFatigue), OAPIVersionNumberGUI)
			Return m_SteelICompFatigue
		End Get
	End Property

	''' <summary>
	''' The service rating child is cached apart from the SteelICompService child, so the two
	''' wrappers are built on their own first reads.
	''' </summary>
	Private m_SteelICompServiceRating As wBDRS_AA_L_07_SICompServRt	
	Private ReadOnly Property SteelICompServiceRating() As cBDRS_AA_L_07_SICompServRt Implements cBDRS_AASHTO_LRFD_2007.SteelICompServiceRating
		Get
			If m_SteelICompServiceRating IsNot Nothing Then Return m_SteelICompServiceRating
			m_SteelICompServiceRating = New wBDRS_AA_L_07_SICompServRt(SafeProp(Of cBDRS_AA_L_07_SICompServRt)(Function(t) t.SteelICompServiceRating), OAPIVersionNumberGUI)
			Return m_SteelICompServiceRating
		End Get
	End Property

	Private m_SteelICompStrength As wBDRS_AA_L_07_SICompStr	
	Private ReadOnly Property SteelICompStrength() As cBDRS_AA_L_07_SICompStr Implements cBDRS_AASHTO_LRFD_2007.SteelICompStrength
		Get
			If m_SteelICompStrength IsNot Nothing Then Return m_SteelICompStrength
			m_SteelICompStrength = New wBDRS_AA_L_07_SICompStr(SafeProp(Of cBDRS_AA_L_07_SICompStr)(Function(t) t.SteelICompStrength), OAPIVersionNumberGUI)
			Return m_SteelICompStrength
		End Get
	End Property

	Private m_SteelICompStrengthRating As wBDRS_AA_L_07_SICompStrRt	
	Private ReadOnly Property SteelICompStrengthRating() As cBDRS_AA_L_07_SICompStrRt Implements cBDRS_AASHTO_LRFD_2007.SteelICompStrengthRating
		Get
			If m_SteelICompStrengthRating IsNot Nothing Then Return m_SteelICompStrengthRating
			m_SteelICompStrengthRating = New wBDRS_AA_L_07_SICompStrRt(SafeProp(Of cBDRS_AA_L_07_SICompStrRt)(Function(t) t.SteelICompStrengthRating), OAPIVersionNumberGUI)
			Return m_SteelICompStrengthRating
		End Get
	End Property

	''' <summary>
	''' The SteelINonComp members use the same lazy pattern as the composite ones and have no
	''' version gate.
	''' </summary>
	Private m_SteelINonCompServiceRating As wBDRS_AA_L_07_SINCompServRt	
	Private ReadOnly Property SteelINonCompServiceRating() As cBDRS_AA_L_07_SINCompServRt Implements cBDRS_AASHTO_LRFD_2007.SteelINonCompServiceRating
		Get
			If m_SteelINonCompServiceRating IsNot Nothing Then Return m_SteelINonCompServiceRating
			m_SteelINonCompServiceRating = New wBDRS_AA_L_07_SINCompServRt(SafeProp(Of cBDRS_AA_L_07_SINCompServRt)(Function(t) t.SteelINonCompServiceRating), OAPIVersionNumberGUI)
			Return m_SteelINonCompServiceRating
		End Get
	End Property

	Private m_SteelINonCompStrengthRating As wBDRS_AA_L_07_SINCompStrRt	
	Private ReadOnly Property SteelINonCompStrengthRating() As cBDRS_AA_L_07_SINCompStrRt Implements cBDRS_AASHTO_LRFD_2007.SteelINonCompStrengthRating
		Get
			If m_SteelINonCompStrengthRating IsNot Nothing Then Return m_SteelINonCompStrengthRating
			m_SteelINonCompStrengthRating = New wBDRS_AA_L_07_SINCompStrRt(SafeProp(Of cBDRS_AA_L_07_SINCompStrRt)(Function(t) t.SteelINonCompStrengthRating), OAPIVersionNumberGUI)
			Return m_SteelINonCompStrengthRating
		End Get
	End Property

	''' <summary>
	''' This cache sits behind a version gate. The field is filled only on a read where
	''' CheckVersionProperty returned False.
	''' </summary>
	Private m_SteelICompASMRating As wBDRS_AA_L_07_SICompASMRt	
	Private ReadOnly Property SteelICompASMRating() As cBDRS_AA_L_07_SICompASMRt Implements cBDRS_AASHTO_LRFD_2007.SteelICompASMRating
		Get
			' The check runs on every read, before the cache. If CheckVersionProperty returns
			' True, the getter returns Nothing even when the field already holds a wrapper from an
			' earlier read. Callers must therefore expect Nothing on any access, not only the
			' first.
			If CheckVersionProperty(2.009, 0.0, 2.009, 0.0, 0.0) Then Return Nothing
			' The cache is reached only after the gate passes. A wrapper built on a passing read
			' is reused on later passing reads.
			If m_SteelICompASMRating IsNot Nothing Then Return m_SteelICompASMRating
			m_SteelICompASMRating = New wBDRS_AA_L_07_SICompASMRt(SafeProp(Of cBDRS_AA_L_07_SICompASMRt)(Function(t) t.SteelICompASMRating), OAPIVersionNumberGUI)
			Return m_SteelICompASMRating
		End Get
	End Property

	''' <summary>
	''' Gated the same way as SteelICompASMRating, with the same five arguments to
	''' CheckVersionProperty, so the two properties are available or withheld together.
	''' </summary>
	Private m_SteelICompLFMStrengthRating As wBDRS_AA_L_07_SICompLFMStrRt	
	Private ReadOnly Property SteelICompLFMStrengthRating() As cBDRS_AA_L_07_SICompLFMStrRt Implements cBDRS_AASHTO_LRFD_2007.SteelICompLFMStrengthRating
		Get
			' As in SteelICompASMRating, a True result short-circuits to Nothing before the field
			' is consulted or filled.
			If CheckVersionProperty(2.009, 0.0, 2.009, 0.0, 0.0) Then Return Nothing
			If m_SteelICompLFMStrengthRating IsNot Nothing Then Return m_SteelICompLFMStrengthRating
			m_SteelICompLFMStrengthRating = New wBDRS_AA_L_07_SICompLFMStrRt(SafeProp(Of cBDRS_AA_L_07_SICompLFMStrRt)(Function(t) t.SteelICompLFMStrengthRating), OAPIVersionNumberGUI)
			Return m_SteelICompLFMStrengthRating
		End Get
	End Property

	''' <summary>
	''' The third gated property. It shares the identical CheckVersionProperty call, so all three
	''' answer Nothing under the same conditions.
	''' </summary>
	Private m_SteelICompLFMServiceRating As wBDRS_AA_L_07_SICompLFMServiceRt	
	Private ReadOnly Property SteelICompLFMServiceRating() As cBDRS_AA_L_07_SICompLFMServiceRt Implements cBDRS_AASHTO_LRFD_2007.SteelICompLFMServiceRating
		Get
			' The gate comes before the Nothing test on the field. Reordering these two lines
			' would let a cached wrapper be returned on reads the gate now refuses.
			If CheckVersionProperty(2.009, 0.0, 2.009, 0.0, 0.0) Then Return Nothing
			If m_SteelICompLFMServiceRating IsNot Nothing Then Return m_SteelICompLFMServiceRating
			m_SteelICompLFMServiceRating = New wBDRS_AA_L_07_SICompLFMServiceRt(SafeProp(Of cBDRS_AA_L_07_SICompLFMServiceRt)(Function(t) t.SteelICompLFMServiceRating), OAPIVersionNumberGUI)
			Return m_SteelICompLFMServiceRating
		End Get
	End Property

	''' <summary>
	''' The SteelUComp members start here. None of them has a version gate, so each returns a
	''' wrapper on every read.
	''' </summary>
	Private m_SteelUCompConstruct As wBDRS_AA_L_07_SUCompConstr	
	Private ReadOnly Property SteelUCompConstruct() As cBDRS_AA_L_07_SUCompConstr Implements cBDRS_AASHTO_LRFD_2007.SteelUCompConstruct
		Get
			If m_SteelUCompConstruct IsNot Nothing Then Return m_SteelUCompConstruct
			m_SteelUCompConstruct = New wBDRS_AA_L_07_SUCompConstr(SafeProp(Of cBDRS_AA_L_07_SUCompConstr)(Function(t) t.SteelUCompConstruct), OAPIVersionNumberGUI)
			Return m_SteelUCompConstruct
		End Get
	End Property

	Private m_SteelUCompConstructNonStgd As wBDRS_AA_L_07_SUCompConstNS	
	Private ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_AA_L_07_SUCompConstNS Implements cBDRS_AASHTO_LRFD_2007.SteelUCompConstructNonStgd
		Get
			If m_SteelUCompConstructNonStgd IsNot Nothing Then Return m_SteelUCompConstructNonStgd
			m_SteelUCompConstructNonStgd = New wBDRS_AA_L_07_SUCompConstNS(SafeProp(Of cBDRS_AA_L_07_SUCompConstNS)(Function(t) t.SteelUCompConstructNonStgd), OAPIVersionNumberGUI)
			Return m_SteelUCompConstructNonStgd
		End Get
	End Property

	Private m_SteelUCompService As wBDRS_AA_L_07_SUCompServ	
	Private ReadOnly Property SteelUCompService() As cBDRS_AA_L_07_SUCompServ Implements cBDRS_AASHTO_LRFD_2007.SteelUCompService
		Get
			If m_SteelUCompService IsNot Nothing Then Return m_SteelUCompService
			m_SteelUCompService = New wBDRS_AA_L_07_SUCompServ(SafeProp(Of cBDRS_AA_L_07_SUCompServ)(Function(t) t.SteelUCompService), OAPIVersionNumberGUI)
			Return m_SteelUCompService
		End Get
	End Property

	Private m_SteelUCompStrength As wBDRS_AA_L_07_SUCompStr	
	Private ReadOnly Property SteelUCompStrength() As cBDRS_AA_L_07_SUCompStr Implements cBDRS_AASHTO_LRFD_2007.SteelUCompStrength
		Get
			If m_SteelUCompStrength IsNot Nothing Then Return m_SteelUCompStrength
			m_SteelUCompStrength = New wBDRS_AA_L_07_SUCompStr(SafeProp(Of cBDRS_AA_L_07_SUCompStr)(Function(t) t.SteelUCompStrength), OAPIVersionNumberGUI)
			Return m_SteelUCompStrength
		End Get
	End Property

	''' <summary>
	''' The fatigue child for the SteelUComp group, built and cached on first read like the others.
	''' </summary>
	Private m_SteelUCompFatigue As wBDRS_AA_L_07_SUCompFatig	
	Private ReadOnly Property SteelUCompFatigue() As cBDRS_AA_L_07_SUCompFatig Implements cBDRS_AASHTO_LRFD_2007.SteelUCompFatigue
		Get
			If m_SteelUCompFatigue IsNot Nothing Then Return m_SteelUCompFatigue
			m_SteelUCompFatigue = New wBDRS_AA_L_07_SUCompFatig(SafeProp(Of cBDRS_AA_L_07_SUCompFatig)(Function(t) t.SteelUCompFatigue), OAPIVersionNumberGUI)
			Return m_SteelUCompFatigue
		End Get
	End Property

	''' <summary>
	''' The ConcSlab members follow the same cache-then-build pattern.
	''' </summary>
	Private m_ConcSlabStress As wBDRS_AA_L_07_CSlabStress	
	Private ReadOnly Property ConcSlabStress() As cBDRS_AA_L_07_CSlabStress Implements cBDRS_AASHTO_LRFD_2007.ConcSlabStress
		Get
			If m_ConcSlabStress IsNot Nothing Then Return m_ConcSlabStress
			m_ConcSlabStress = New wBDRS_AA_L_07_CSlabStress(SafeProp(Of cBDRS_AA_L_07_CSlabStress)(Function(t) t.ConcSlabStress), OAPIVersionNumberGUI)
			Return m_ConcSlabStress
		End Get
	End Property

	Private m_ConcSlabShear As wBDRS_AA_L_07_CSlabShear	
	Private ReadOnly Property ConcSlabShear() As cBDRS_AA_L_07_CSlabShear Implements cBDRS_AASHTO_LRFD_2007.ConcSlabShear
		Get
			If m_ConcSlabShear IsNot Nothing Then Return m_ConcSlabShear
			m_ConcSlabShear = New wBDRS_AA_L_07_CSlabShear(SafeProp(Of cBDRS_AA_L_07_CSlabShear)(Function(t) t.ConcSlabShear), OAPIVersionNumberGUI)
			Return m_ConcSlabShear
		End Get
	End Property

	''' <summary>
	''' Unlike the other cache fields, this one is declared with the interface type rather than the
	''' wrapper class. The getter still stores a wrapper in it, and the returned value is the same
	''' either way.
	''' </summary>
	Private m_ConcSlabFlexure As cBDRS_AA_L_07_CSlabFlex	
	Private ReadOnly Property ConcSlabFlexure() As cBDRS_AA_L_07_CSlabFlex Implements cBDRS_AASHTO_LRFD_2007.ConcSlabFlexure
		Get
			If m_ConcSlabFlexure IsNot Nothing Then Return m_ConcSlabFlexure
			' Assigning the new wrapper to an interface-typed field is a widening conversion, so
			' Option Strict On accepts it without a cast.
			m_ConcSlabFlexure = New wBDRS_AA_L_07_CSlabFlex(SafeProp(Of cBDRS_AA_L_07_CSlabFlex)(Function(t) t.ConcSlabFlexure), OAPIVersionNumberGUI)
			Return m_ConcSlabFlexure
		End Get
	End Property

	''' <summary>
	''' The SteelUComp strength rating is declared after the slab members but behaves like the other
	''' SteelUComp getters.
	''' </summary>
	Private m_SteelUCompStrengthRating As wBDRS_AA_L_07_SUCompStrRt	
	Private ReadOnly Property SteelUCompStrengthRating() As cBDRS_AA_L_07_SUCompStrRt Implements cBDRS_AASHTO_LRFD_2007.SteelUCompStrengthRating
		Get
			If m_SteelUCompStrengthRating IsNot Nothing Then Return m_SteelUCompStrengthRating
			m_SteelUCompStrengthRating = New wBDRS_AA_L_07_SUCompStrRt(SafeProp(Of cBDRS_AA_L_07_SUCompStrRt)(Function(t) t.SteelUCompStrengthRating), OAPIVersionNumberGUI)
			Return m_SteelUCompStrengthRating
		End Get
	End Property

	Private m_SteelUCompServiceRating As wBDRS_AA_L_07_SUCompServRt	
	Private ReadOnly Property SteelUCompServiceRating() As cBDRS_AA_L_07_SUCompServRt Implements cBDRS_AASHTO_LRFD_2007.SteelUCompServiceRating
		Get
			If m_SteelUCompServiceRating IsNot Nothing Then Return m_SteelUCompServiceRating
			m_SteelUCompServiceRating = New wBDRS_AA_L_07_SUCompServRt(SafeProp(Of cBDRS_AA_L_07_SUCompServRt)(Function(t) t.SteelUCompServiceRating), OAPIVersionNumberGUI)
			Return m_SteelUCompServiceRating
		End Get
	End Property

	''' <summary>
	''' The service rating properties for the box, box2, precast and slab groups are collected from
	''' here on. Each has its own field and is built on first read.
	''' </summary>
	Private m_ConcBoxServiceRating As wBDRS_AA_L_07_CBoxServiceRt	
	Private ReadOnly Property ConcBoxServiceRating() As cBDRS_AA_L_07_CBoxServiceRt Implements cBDRS_AASHTO_LRFD_2007.ConcBoxServiceRating
		Get
			If m_ConcBoxServiceRating IsNot Nothing Then Return m_ConcBoxServiceRating
			m_ConcBoxServiceRating = New wBDRS_AA_L_07_CBoxServiceRt(SafeProp(Of cBDRS_AA_L_07_CBoxServiceRt)(Function(t) t.ConcBoxServiceRating), OAPIVersionNumberGUI)
			Return m_ConcBoxServiceRating
		End Get
	End Property

	Private m_ConcBox2ServiceRating As wBDRS_AA_L_07_CBox2ServiceRt	
	Private ReadOnly Property ConcBox2ServiceRating() As cBDRS_AA_L_07_CBox2ServiceRt Implements cBDRS_AASHTO_LRFD_2007.ConcBox2ServiceRating
		Get
			If m_ConcBox2ServiceRating IsNot Nothing Then Return m_ConcBox2ServiceRating
			m_ConcBox2ServiceRating = New wBDRS_AA_L_07_CBox2ServiceRt(SafeProp(Of cBDRS_AA_L_07_CBox2ServiceRt)(Function(t) t.ConcBox2ServiceRating), OAPIVersionNumberGUI)
			Return m_ConcBox2ServiceRating
		End Get
	End Property

	''' <summary>
	''' Cache for PrecastCompServiceRating, separate from the other PrecastComp children declared
	''' earlier.
	''' </summary>
	Private m_PrecastCompServiceRating As wBDRS_AA_L_07_PCCServiceRt	
	Private ReadOnly Property PrecastCompServiceRating() As cBDRS_AA_L_07_PCCServiceRt Implements cBDRS_AASHTO_LRFD_2007.PrecastCompServiceRating
		Get
			If m_PrecastCompServiceRating IsNot Nothing Then Return m_PrecastCompServiceRating
			m_PrecastCompServiceRating = New wBDRS_AA_L_07_PCCServiceRt(SafeProp(Of cBDRS_AA_L_07_PCCServiceRt)(Function(t) t.PrecastCompServiceRating), OAPIVersionNumberGUI)
			Return m_PrecastCompServiceRating
		End Get
	End Property

	''' <summary>
	''' The final cache field. Like every other, it starts Nothing from the constructor, is filled
	''' by its getter's first read, and is never cleared.
	''' </summary>
	Private m_ConcSlabServiceRating As wBDRS_AA_L_07_CSlabServiceRt	
	Private ReadOnly Property ConcSlabServiceRating() As cBDRS_AA_L_07_CSlabServiceRt Implements cBDRS_AASHTO_LRFD_2007.ConcSlabServiceRating
		Get
			If m_ConcSlabServiceRating IsNot Nothing Then Return m_ConcSlabServiceRating
			m_ConcSlabServiceRating = New wBDRS_AA_L_07_CSlabServiceRt(SafeProp(Of cBDRS_AA_L_07_CSlabServiceRt)(Function(t) t.ConcSlabServiceRating), OAPIVersionNumberGUI)
			Return m_ConcSlabServiceRating
		End Get
	End Property


#End Region

End Class
