Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The running application: where it is installed, its models and its calculator.
''' </summary>
Partial Public NotInheritable Class xApplication
    ''' <summary>The text the lists show for "no item".</summary>
    Public Const ZenleLixTextNone As String = "None"

    Private Shared s_ExecutableFilePath As String = Nothing

    ''' <summary>The open models; CurrentObjectModelIndex selects the current one.</summary>
    Public Shared ReadOnly ObjectModels As New ArrayList()
    Public Shared CurrentObjectModelIndex As Integer = -1

    ''' <summary>The calculator the unit text boxes open.</summary>
    Public Shared Calculator As New cCalculator()

    ''' <summary>The folder of the program's files, ending with a directory separator.</summary>
    Public Shared Property ExecutableFilePath As String
        Get
            If s_ExecutableFilePath Is Nothing Then
                s_ExecutableFilePath = AppDomain.CurrentDomain.BaseDirectory
            End If
            If Not s_ExecutableFilePath.EndsWith(Path.DirectorySeparatorChar) Then s_ExecutableFilePath &= Path.DirectorySeparatorChar
            Return s_ExecutableFilePath
        End Get
        Set(ByVal value As String)
            s_ExecutableFilePath = value
        End Set
    End Property

    ''' <summary>The current model, Nothing while none is open.</summary>
    Public Shared ReadOnly Property ObjectModel As cModel
        Get
            If CurrentObjectModelIndex < 0 OrElse CurrentObjectModelIndex >= ObjectModels.Count Then Return Nothing
            Return DirectCast(ObjectModels(CurrentObjectModelIndex), cModel)
        End Get
    End Property
End Class

''' <summary>The product the library runs in ("SAP2000", "ZENLELIXBridge", …); the host sets it.</summary>
Partial Public NotInheritable Class xProject
    Public Shared Property ProgramName As String = ""
End Class

''' <summary>Messages of the programs, with the program's name as the title.</summary>
Partial Public NotInheritable Class cPgmMsgBox
    ''' <summary>Shows the message; with logOnly the message only goes to the trace log.</summary>
    Public Shared Function Display(ByVal message As String, Optional ByVal style As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As String = "", Optional ByVal logOnly As Boolean = False) As MsgBoxResult
        Trace.WriteLine(message)
        If logOnly Then Return MsgBoxResult.Ok
        If title = "" Then title = xProject.ProgramName
        Return MsgBox(message, style, title)
    End Function
End Class

''' <summary>Translation of the user interface texts.</summary>
Partial Public NotInheritable Class cI18N
    ''' <summary>
    ''' The text in the user's language, in its context (e.g. a class's full name). The programs'
    ''' texts are English and the repository holds no other language, so the text is given back.
    ''' </summary>
    Public Shared Function GT(ByVal text As String, Optional ByVal context As String = "") As String
        Return text
    End Function

    ''' <summary>The same translation, as the older callers name it.</summary>
    Partial Public NotInheritable Class Tr
        Public Shared Function GT(ByVal text As String, Optional ByVal context As String = "") As String
            Return cI18N.GT(text, context)
        End Function
    End Class
End Class

''' <summary>Number helpers.</summary>
Partial Public NotInheritable Class xMath
    ''' <summary>A number from text or a value; text that is no number gives 0.</summary>
    Public Shared Function CDblX(ByVal value As Object) As Double
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return 0.0
        If TypeOf value Is String Then
            Dim d As Double
            If Double.TryParse(CStr(value), Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.CurrentCulture, d) Then Return d
            Dim feet As Double
            If cDisplayUnit.ParseFeetInch(CStr(value), feet) Then Return feet
            Return 0.0
        End If
        Return Convert.ToDouble(value)
    End Function

    ''' <summary>The nearest whole number, held within the Int32 range.</summary>
    Public Shared Function SetDoubleToInt32(ByVal value As Double) As Integer
        If Double.IsNaN(value) Then Return 0
        If value >= Integer.MaxValue Then Return Integer.MaxValue
        If value <= Integer.MinValue Then Return Integer.MinValue
        Return CInt(Math.Round(value, MidpointRounding.AwayFromZero))
    End Function

    ''' <summary>
    ''' Where the line (x1,y1)-(x2,y2) meets the edge (xE,yE)-(xE2,yE2): scale and edgeScale are the
    ''' fractions along each (0 at the first point, 1 at the second). True when the point is on both,
    ''' allowing tol (a distance) past their ends; False for parallel lines.
    ''' </summary>
    Public Shared Function FindIntersectionPointWithTol(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double,
                                                        ByVal xE As Double, ByVal yE As Double, ByVal xE2 As Double, ByVal yE2 As Double,
                                                        ByVal tol As Double, ByRef scale As Double, ByRef edgeScale As Double) As Boolean
        Dim dx = x2 - x1, dy = y2 - y1, ex = xE2 - xE, ey = yE2 - yE
        Dim den = dx * ey - dy * ex
        If den = 0.0 Then Return False
        scale = ((xE - x1) * ey - (yE - y1) * ex) / den
        edgeScale = ((xE - x1) * dy - (yE - y1) * dx) / den
        Dim len1 = Math.Sqrt(dx * dx + dy * dy), len2 = Math.Sqrt(ex * ex + ey * ey)
        Dim t1 = If(len1 > 0, tol / len1, 0.0), t2 = If(len2 > 0, tol / len2, 0.0)
        Return scale >= -t1 AndAlso scale <= 1.0 + t1 AndAlso edgeScale >= -t2 AndAlso edgeScale <= 1.0 + t2
    End Function
End Class
