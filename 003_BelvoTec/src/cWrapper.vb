''' <summary>
''' Holds an inner object cast to interface T plus the API version a caller reports. It gives
''' derived wrappers two helpers: a version check against a member's minimum, and a guarded property
''' read for building child wrappers. Each derived wrapper forwards its members to ObjInner and
''' passes the same version to any child it creates.
''' </summary>
Friend Class cWrapper(Of T As Class)
    Private m_objInner As T
    Private m_OAPIVersionNumberGUI As Double

    Protected Sub New(ByVal objInner As Object, ByVal version As Double)
        ' TryCast yields Nothing, not an exception, when the object is Nothing or does not
        ' implement T.
        m_objInner = TryCast(objInner, T)
        m_OAPIVersionNumberGUI = version
    End Sub

    Protected ReadOnly Property ObjInner() As T
        Get
            Return m_objInner
        End Get
    End Property

    Protected ReadOnly Property OAPIVersionNumberGUI() As Double
        Get
            Return m_OAPIVersionNumberGUI
        End Get
    End Property

    Protected Function CheckVersionMethod(ByVal versionImplementedZenleLixAPI As Double, ByVal versionImplementedSAP2000 As Double, ByVal versionImplementedZenleLixBridge As Double, ByVal versionImplementedETABS As Double, ByVal versionImplementedSAFE As Double) As Boolean
        Return CheckVersion(versionImplementedZenleLixAPI, versionImplementedSAP2000, versionImplementedZenleLixBridge, versionImplementedETABS, versionImplementedSAFE, True)
    End Function

    Protected Function CheckVersionProperty(ByVal versionImplementedZenleLixAPI As Double, ByVal versionImplementedSAP2000 As Double, ByVal versionImplementedZenleLixBridge As Double, ByVal versionImplementedETABS As Double, ByVal versionImplementedSAFE As Double) As Boolean
        Return CheckVersion(versionImplementedZenleLixAPI, versionImplementedSAP2000, versionImplementedZenleLixBridge, versionImplementedETABS, versionImplementedSAFE, False)
    End Function

    ''' <summary>
    ''' Compares the reported version with versionImplementedZenleLixBridge only. At or above it
    ''' (26.1 against 26.1) the result is False. Below it (25.0 against 26.1) the result is True for
    ''' properties, and methods throw.
    ''' </summary>
    Private Function CheckVersion(ByVal versionImplementedZenleLixAPI As Double, ByVal versionImplementedSAP2000 As Double, ByVal versionImplementedZenleLixBridge As Double, ByVal versionImplementedETABS As Double, ByVal versionImplementedSAFE As Double, ByVal doThrow As Boolean) As Boolean
        Dim versionImplemented As Double = 0.0
        Dim programName As String = String.Empty

        programName = "Belvotec"
        versionImplemented = versionImplementedZenleLixBridge

        If Not OAPIVersionNumberGUI < versionImplemented Then
            Return False
        End If
        If doThrow Then
            Dim msg As String = String.Empty
            Try
                ' Frame 0 is this method and frame 1 is CheckVersionMethod, so frame 2 is the
                ' member that asked; another call layer in between would name the wrong member.
                Dim mthBase As System.Reflection.MethodBase = (New System.Diagnostics.StackFrame(2, False)).GetMethod()

                Dim className As String = mthBase.ReflectedType.Name
                ' Swaps the first letter for c, e.g. wBD_AS5100 becomes cBD_AS5100.
                className = "c" + className.Substring(1)

                msg = String.Format("Method {4}.{0} is not implemented by the program.{1}  Minimum {5} API version needed by client: {2}{1}  {5} API version implemented by program: {3}", mthBase.Name, ControlChars.NewLine, versionImplemented, OAPIVersionNumberGUI, className, programName)
            Catch ex As Exception
                msg = String.Format("Method is not implemented by the program")
            End Try
            Throw New Exception(msg)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Gives Nothing when the inner object is missing or the accessor throws.
    ''' </summary>
    Protected Function SafeProp(Of TRet As Class)(ByVal propertyFunc As Func(Of T, TRet)) As TRet
        Dim result As TRet = Nothing
        Try
            If m_objInner IsNot Nothing Then
                result = propertyFunc.Invoke(ObjInner)
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
End Class
