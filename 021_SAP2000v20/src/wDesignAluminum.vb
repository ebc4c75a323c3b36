' Forwards each aluminum design call to ObjInner and returns the inner result unchanged. It also
' owns wrappers for the two code-specific sub-objects. Both constructors build those sub-wrappers
' once, right after the base constructor, and the two code properties hand back the stored
' instances, so repeated reads give the same wrapper. The wrapper adds no checks of its own, and
' its Private members can be reached only through a cDesignAluminum reference.
Imports System.Runtime.InteropServices

Friend Class wDesignAluminum
	Inherits cWrapper(Of cDesignAluminum)
	Implements cDesignAluminum
		''' <summary>
		''' Set in either constructor and never reassigned in this class; the field holds the
		''' concrete wrapper type but is returned as the interface.
		''' </summary>
		Dim m_AA_ASD_2000 As wDAlAA_ASD_2000
		Dim m_AA_LRFD_2000 As wDAlAA_LRFD_2000
#Region "ALUMINUM Type-Safe (COM-safe) Interfaces and Properties"
        ''' <summary>
        ''' Returns the cached wrapper rather than reading ObjInner.AA_ASD_2000 again, so no new
        ''' wrapper is created on each access.
        ''' </summary>
        Private ReadOnly Property AA_ASD_2000() As cDAlAA_ASD_2000 Implements cDesignAluminum.AA_ASD_2000
            Get
                Return m_AA_ASD_2000
            End Get
        End Property
        Private ReadOnly Property AA_LRFD_2000() As cDAlAA_LRFD_2000 Implements cDesignAluminum.AA_LRFD_2000
            Get
                Return m_AA_LRFD_2000
            End Get
        End Property
        Private Function DeleteResults() As Integer Implements cDesignAluminum.DeleteResults
            Return ObjInner.DeleteResults()
        End Function
        Private Function GetCode(ByRef CodeName As String) As Integer Implements cDesignAluminum.GetCode
            Return ObjInner.GetCode(CodeName)
        End Function
        Private Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer Implements cDesignAluminum.GetComboAutoGenerate
            Return ObjInner.GetComboAutoGenerate(AutoGenerate)
        End Function
        ''' <summary>
        ''' NumberItems and MyName are ByRef, so the count and array the inner call assigns are what
        ''' the caller ends up holding.
        ''' </summary>
        Private Function GetComboDeflection(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignAluminum.GetComboDeflection
            Return ObjInner.GetComboDeflection(NumberItems, MyName)
        End Function
        Private Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignAluminum.GetComboStrength
            Return ObjInner.GetComboStrength(NumberItems, MyName)
        End Function
        Private Function GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer Implements cDesignAluminum.GetDesignSection
            Return ObjInner.GetDesignSection(Name, PropName)
        End Function
        Private Function GetGroup(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignAluminum.GetGroup
            Return ObjInner.GetGroup(NumberItems, MyName)
        End Function
        ''' <summary>
        ''' Unlike the other forwarders, this one returns the inner Boolean rather than an integer
        ''' status code.
        ''' </summary>
        Private Function GetResultsAvailable() As Boolean Implements cDesignAluminum.GetResultsAvailable
            Return ObjInner.GetResultsAvailable()
        End Function
        ''' <summary>
        ''' Every ByRef count and array is handed through untouched. An omitted ItemType is
        ''' forwarded as eItemType.Objects, because the wrapper passes it explicitly.
        ''' </summary>
        Private Function GetSummaryResults(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Ratio() As Double, ByRef RatioType() As Integer, ByRef Location() As Double, ByRef ComboName() As String, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignAluminum.GetSummaryResults
            Return ObjInner.GetSummaryResults(Name, NumberItems, FrameName, Ratio, RatioType, Location, ComboName, ErrorSummary, WarningSummary, ItemType)
        End Function
        Private Function ResetOverwrites() As Integer Implements cDesignAluminum.ResetOverwrites
            Return ObjInner.ResetOverwrites()
        End Function
        Private Function SetAutoSelectNull(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignAluminum.SetAutoSelectNull
            Return ObjInner.SetAutoSelectNull(Name, ItemType)
        End Function
        Private Function SetCode(ByVal CodeName As String) As Integer Implements cDesignAluminum.SetCode
            Return ObjInner.SetCode(CodeName)
        End Function
        Private Function SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer Implements cDesignAluminum.SetComboAutoGenerate
            Return ObjInner.SetComboAutoGenerate(AutoGenerate)
        End Function
        Private Function SetComboDeflection(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignAluminum.SetComboDeflection
            Return ObjInner.SetComboDeflection(Name, Selected)
        End Function
        Private Function SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignAluminum.SetComboStrength
            Return ObjInner.SetComboStrength(Name, Selected)
        End Function
        ''' <summary>
        ''' The same ItemType default applies here. Name, PropName and LastAnalysis are passed on as
        ''' given, with no validation in the wrapper.
        ''' </summary>
        Private Function SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignAluminum.SetDesignSection
            Return ObjInner.SetDesignSection(Name, PropName, LastAnalysis, ItemType)
        End Function
        Private Function SetGroup(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignAluminum.SetGroup
            Return ObjInner.SetGroup(Name, Selected)
        End Function
        ''' <summary>
        ''' Forwards directly; the wrapper itself does not check that codes, combos or groups were
        ''' set beforehand.
        ''' </summary>
        Private Function StartDesign() As Integer Implements cDesignAluminum.StartDesign
            Return ObjInner.StartDesign()
        End Function
        ''' <summary>
        ''' N1, N2, NumberItems and MyName are all ByRef, so each comes back exactly as the inner
        ''' call leaves it.
        ''' </summary>
        Private Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer Implements cDesignAluminum.VerifyPassed
            Return ObjInner.VerifyPassed(NumberItems, N1, N2, MyName)
        End Function
        Private Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignAluminum.VerifySections
            Return ObjInner.VerifySections(NumberItems, MyName)
        End Function
#End Region
#Region "ALUMINUM Constructors"
		''' <summary>
		''' The base constructor runs first, and then the two sub-objects are read from ObjInner and
		''' each wrapped. CObj makes the children's Object constructor the overload chosen, rather
		''' than their String one.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
			m_AA_ASD_2000 = New wDAlAA_ASD_2000(CObj(Me.ObjInner.AA_ASD_2000))
			m_AA_LRFD_2000 = New wDAlAA_LRFD_2000(CObj(Me.ObjInner.AA_LRFD_2000))
		End Sub
		''' <summary>
		''' In channel form, neither sub-object is read from ObjInner. Each child wrapper is built
		''' from the same channelName given to the base.
		''' </summary>
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
            m_AA_ASD_2000 = New wDAlAA_ASD_2000(channelName)
            m_AA_LRFD_2000 = New wDAlAA_LRFD_2000(channelName)
		End Sub
#End Region
End Class
