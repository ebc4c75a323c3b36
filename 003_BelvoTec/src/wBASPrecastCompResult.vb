' Exposes cBASPrecastCompResult by forwarding three result queries to the inner object and by
' supplying a cached cBASPrecastComp wrapper for the related object. The wrapper is created on the
' first read of its property and reused afterwards. Each query passes its inputs by value, returns
' counts and arrays through ByRef parameters, and returns the inner Integer unchanged.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Friend Class wBASPrecastCompResult
	Inherits cWrapper(Of cBASPrecastCompResult)
	Implements cBASPrecastCompResult
	
	''' <summary>
	''' Stays Nothing until the property is first read, and is not cleared anywhere in this class.
	''' </summary>
	Private m_BASPrecastComp As wBASPrecastComp
	Private ReadOnly Property cBASPrecastCompResult_BASPrecastComp As cBASPrecastComp Implements cBASPrecastCompResult.BASPrecastComp
		Get
			If m_BASPrecastComp Is Nothing Then
				' Wraps the value SafeProp yields for t.BASPrecastComp, using this wrapper's
				' OAPIVersionNumberGUI as the version.
				m_BASPrecastComp = New wBASPrecastComp(Me.SafeProp(Of cBASPrecastComp)(Function(t) t.BASPrecastComp), Me.OAPIVersionNumberGUI)
			End If
			Return m_BASPrecastComp
		End Get
	End Property
	
	''' <summary>
	''' The parameter m1 binds to M1 on the interface. It is forwarded in the same position between
	''' F3 and M2.
	''' </summary>
	Private Function cBASPrecastCompResult_BridgeSuperCutForcesGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ResultF1 As Boolean, ResultF2 As Boolean, ResultF3 As Boolean, ResultM1 As Boolean, ResultM2 As Boolean, ResultM3 As Boolean, ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef m1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASPrecastCompResult.BridgeSuperCutForcesGirder
		cBASPrecastCompResult_BridgeSuperCutForcesGirder = Me.ObjInner.BridgeSuperCutForcesGirder(Name,CutIndex,GirderIndex, _
			ResultF1,ResultF2,ResultF3,ResultM1,ResultM2,ResultM3,ResponseType,NumberResults,LoadCase,StepType,StepNum,F1, _
			F2,F3,m1,M2,M3)
	End Function
	
	''' <summary>
	''' Unlike the concrete result wrappers, this call takes GirderPart, placed after GirderIndex
	''' and before StressAveraging. The argument order must match the inner member.
	''' </summary>
	Private Function cBASPrecastCompResult_BridgeSuperCutLongitStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, StressAveraging As Double, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASPrecastCompResult.BridgeSuperCutLongitStressGirder
		cBASPrecastCompResult_BridgeSuperCutLongitStressGirder = Me.ObjInner.BridgeSuperCutLongitStressGirder(Name,CutIndex, _
			GirderIndex,GirderPart,StressAveraging,PointIndex,NumberResults,LoadCase,StepType,StepNum,Stress)
	End Function
	
	''' <summary>
	''' PointIndex and ShearFactor are inputs. NumberResults and the LoadCase, StepType, StepNum,
	''' SMax, SMin, sangle and TypeCorresp arrays are written back.
	''' </summary>
	Private Function cBASPrecastCompResult_BridgeSuperCutPrincStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, PointIndex As Integer, ShearFactor As Double, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef sangle() As Double, ByRef TypeCorresp() As Integer) As Integer Implements cBASPrecastCompResult.BridgeSuperCutPrincStressGirder
		cBASPrecastCompResult_BridgeSuperCutPrincStressGirder = Me.ObjInner.BridgeSuperCutPrincStressGirder(Name,CutIndex, _
			GirderIndex,PointIndex,ShearFactor,NumberResults,LoadCase,StepType,StepNum,SMax,SMin,sangle,TypeCorresp)
	End Function
	
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
	
End Class
