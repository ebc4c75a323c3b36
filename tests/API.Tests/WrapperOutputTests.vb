Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Xunit

''' <summary>
''' The bridge API's wrappers (003, 009) pass a getter's outputs back to the client, each in its own variable. The
''' program's object behind the wrapper answers every call with the values given by parameter name.
''' </summary>
Public Class WrapperOutputTests

    ''' <summary>
    ''' A RealProxy lets one class stand in for any interface type: the object from
    ''' GetTransparentProxy has the type T, and every call made on it comes to Invoke. The tests
    ''' therefore need no hand-written class for each large program interface.
    ''' </summary>
    Private Class ProgramObject
        Inherits RealProxy
        ''' <summary>
        ''' Maps a parameter name to the value written into that argument slot. Arguments whose
        ''' names are not keys keep the value the caller passed. One dictionary can serve proxies of
        ''' several interfaces.
        ''' </summary>
        Private ReadOnly m_Values As Dictionary(Of String, Object)

        Private Sub New(ByVal t As Type, ByVal values As Dictionary(Of String, Object))
            MyBase.New(t)
            m_Values = values
        End Sub

        ''' <summary>
        ''' RealProxy accepts only an interface or a MarshalByRefObject type for T.
        ''' </summary>
        Public Shared Function Answering(Of T)(ByVal values As Dictionary(Of String, Object)) As T
            Return DirectCast(New ProgramObject(GetType(T), values).GetTransparentProxy(), T)
        End Function

        ''' <summary>
        ''' The remoting layer copies the returned argument array back only into ByRef parameters. A
        ''' value keyed on the name of a ByVal parameter never reaches the caller.
        ''' </summary>
        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            Dim mc = DirectCast(msg, IMethodCallMessage)
            Dim args = mc.Args
            ' Names are those of the proxied interface's parameters, not the wrapper's. A key that
            ' is misspelt, or that differs only in case, is silently skipped.
            For i = 0 To args.Length - 1
                If m_Values.ContainsKey(mc.GetArgName(i)) Then args(i) = m_Values(mc.GetArgName(i))
            Next
            ' Integer-returning methods get 0, the status the tests expect from every getter; for
            ' example, GetCrossDiaphragmType returns 0. Any other return type gets Nothing.
            Dim ret As Object = If(DirectCast(mc.MethodBase, Reflection.MethodInfo).ReturnType Is GetType(Integer), CObj(0), Nothing)
            ' All arguments are passed as out arguments, so every ByRef output of the call carries
            ' its filled value.
            Return New ReturnMessage(ret, args, args.Length, mc.LogicalCallContext, mc)
        End Function
    End Class

    <Fact>
    Public Sub CrossDiaphragmTypeComesBack()
        ' One dictionary serves both wrappers, so the key must be the parameter name in both
        ' interfaces.
        Dim values As New Dictionary(Of String, Object) From {{"DType", 2}}
        Dim d003 As BelvoTec.cBridgeCrossDiaphragm = New BelvoTec.wBridgeCrossDiaphragm(ProgramObject.Answering(Of BelvoTec.cBridgeCrossDiaphragm)(values), 26.0)
        Dim d009 As LorbeTor.cBridgeCrossDiaphragm = New LorbeTor.wBridgeCrossDiaphragm(ProgramObject.Answering(Of LorbeTor.cBridgeCrossDiaphragm)(values))
        ' Both start at 0, so the expected 2 can only have come through the wrapper and the proxy.
        Dim type003 As Integer = 0, type009 As Integer = 0
        Assert.Equal(0, d003.GetCrossDiaphragmType("CD1", type003))
        Assert.Equal(0, d009.GetCrossDiaphragmType("CD1", type009))
        Assert.Equal({2, 2}, {type003, type009})
    End Sub

    <Fact>
    Public Sub ColumnServiceStressAnglesComeBackInTheirOwnVariables()
        ' The two angles are distinct, so a wrapper that swapped or merged the two outputs would
        ' fail.
        Dim values As New Dictionary(Of String, Object) From {{"NAAngle_uncracked", 30.0}, {"NAAngle_cracked", 45.0}}
        Dim callBack As BelvoTec.cBridgeDesignCallBack = New BelvoTec.wBridgeDesignCallBack(ProgramObject.Answering(Of BelvoTec.cBridgeDesignCallBack)(values), 26.0)
        ' Every output not under test shares the scratch variable d or an unused array. Only
        ' uncracked and cracked are checked.
        Dim uncracked, cracked, d As Double, n As Integer, a(), b(), c(), e(), dbl() As Double, ints() As Integer, strs() As String
        Assert.Equal(0, callBack.GetSDColumnServiceStress_IRC112("R1", "COL", 0, 0, -100, 0, 20, 10, 2.5, uncracked, cracked, d, d, d, d, d,
                                                                 n, a, d, b, c, e, d, d, d, d, d, d, d, ints, dbl, strs))
        Assert.Equal({30.0, 45.0}, {uncracked, cracked})
    End Sub

End Class
