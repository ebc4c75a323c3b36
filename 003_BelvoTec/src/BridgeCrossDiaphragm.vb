' Wraps three kinds of cross-diaphragm property objects, beam, brace and solid, behind their
' interfaces. Every Get or Set call is handed unchanged to the wrapped inner object, and its
' integer status comes back as is. The classes differ only in the diaphragm fields they carry: a
' beam section with a top work point, a brace layout with chord and brace sections and two work
' points, or a single thickness. Option Strict Off lets the forwarding calls compile against an
' inner object whose members may only be bound at run time.
Option Strict Off
Option Explicit On

Friend Class wBCD_Beam
    Inherits cWrapper(Of cBCD_Beam)

    Implements cBCD_Beam


#Region "Interface Functions and Subs"

    ''' <summary>
    ''' Private with Implements makes this reachable only through a cBCD_Beam reference. SectBeam
    ''' and WorkPointTop are ByRef, so the values the inner call writes reach the caller.
    ''' </summary>
    Private Function cBCD_Beam_GetDiaphragmProp(Name As String, ByRef SectBeam As String, ByRef WorkPointTop As Double) As Integer Implements cBCD_Beam.GetDiaphragmProp
        Return ObjInner.GetDiaphragmProp(Name, SectBeam, WorkPointTop)
    End Function

    Private Function cBCD_Beam_SetDiaphragmProp(Name As String, SectBeam As String, WorkPointTop As Double) As Integer Implements cBCD_Beam.SetDiaphragmProp
        Return ObjInner.SetDiaphragmProp(Name, SectBeam, WorkPointTop)
    End Function

#End Region

    ''' <summary>
    ''' Hands the inner object and version to cWrapper, which supplies ObjInner for every forwarded
    ''' call.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

Friend Class wBCD_Brace
    Inherits cWrapper(Of cBCD_Brace)

    Implements cBCD_Brace


#Region "Interface Functions and Subs"

    ''' <summary>
    ''' The three Include flags are Integers, not Booleans, and pass through untouched. All nine
    ''' outputs return through ByRef, in the same order as the matching Set call.
    ''' </summary>
    Private Function cBCD_Brace_GetDiaphragmProp(Name As String, ByRef BraceType As Integer, ByRef IncludeTopChord As Integer, ByRef SectTopChord As String, ByRef IncludeBrace As Integer, ByRef SectBrace As String, ByRef IncludeBotChord As Integer, ByRef SectBotChord As String, ByRef WorkPointTop As Double, ByRef WorkPointBot As Double) As Integer Implements cBCD_Brace.GetDiaphragmProp
        Return ObjInner.GetDiaphragmProp(Name, BraceType, IncludeTopChord, SectTopChord, IncludeBrace, SectBrace, IncludeBotChord, SectBotChord, WorkPointTop, WorkPointBot)
    End Function

    Private Function cBCD_Brace_SetDiaphragmProp(Name As String, BraceType As Integer, IncludeTopChord As Integer, SectTopChord As String, IncludeBrace As Integer, SectBrace As String, IncludeBotChord As Integer, SectBotChord As String, WorkPointTop As Double, WorkPointBot As Double) As Integer Implements cBCD_Brace.SetDiaphragmProp
        Return ObjInner.SetDiaphragmProp(Name, BraceType, IncludeTopChord, SectTopChord, IncludeBrace, SectBrace, IncludeBotChord, SectBotChord, WorkPointTop, WorkPointBot)
    End Function

#End Region

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

Friend Class wBCD_Solid
    Inherits cWrapper(Of cBCD_Solid)

    Implements cBCD_Solid


#Region "Interface Functions and Subs"

    ''' <summary>
    ''' Thickness is the only property of a solid diaphragm, so Get and Set carry one value each.
    ''' </summary>
    Private Function cBCD_Solid_GetDiaphragmProp(Name As String, ByRef Thickness As Double) As Integer Implements cBCD_Solid.GetDiaphragmProp
        Return ObjInner.GetDiaphragmProp(Name, Thickness)
    End Function

    Private Function cBCD_Solid_SetDiaphragmProp(Name As String, Thickness As Double) As Integer Implements cBCD_Solid.SetDiaphragmProp
        Return ObjInner.SetDiaphragmProp(Name, Thickness)
    End Function

#End Region

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
