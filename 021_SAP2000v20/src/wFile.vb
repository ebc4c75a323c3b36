''' <summary>
''' Adapts an object to cFile, which creates, opens and saves models and reads the file path. Each
''' call forwards its arguments in order to ObjInner and returns that integer. The constructors pass
''' either an object or a channel name to cWrapper.
''' </summary>
Friend Class wFile
    Inherits cWrapper(Of cFile)
    Implements cFile

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cFile Wrapper"

    Private Function NewBlank() As Integer _
            Implements cFile.NewBlank

        Return ObjInner.NewBlank()
    End Function

    Private Function OpenFile(ByVal FileName As String) As Integer _
            Implements cFile.OpenFile

        Return ObjInner.OpenFile(FileName)
    End Function

    ''' <summary>
    ''' FileName defaults to an empty string and is always forwarded, so the inner Save receives
    ''' that string rather than an omitted argument.
    ''' </summary>
    Private Function Save(Optional ByVal FileName As String = "") As Integer _
            Implements cFile.Save

        Return ObjInner.Save(FileName)
    End Function

    ''' <summary>
    ''' Beam, Column and Brace default to the string "Default" and Restraint defaults to True; all
    ''' of them are forwarded whether or not the caller set them.
    ''' </summary>
    Private Function New2DFrame(ByVal TempType As e2DFrameType, ByVal NumberStorys As Integer, _
            ByVal StoryHeight As Double, ByVal NumberBays As Integer, ByVal BayWidth As Double, _
            Optional ByVal Restraint As Boolean = True, Optional ByVal Beam As String = "Default", _
            Optional ByVal Column As String = "Default", Optional ByVal Brace As String = "Default") As Integer _
            Implements cFile.New2DFrame

        Return ObjInner.New2DFrame(TempType, NumberStorys, StoryHeight, NumberBays, BayWidth, Restraint, Beam, _
            Column, Brace)
    End Function

    ''' <summary>
    ''' Thirteen arguments go on in declaration order; the defaults of 4 for NumberXDivisions and
    ''' NumberYDivisions belong to this private member, while callers through cFile get the
    ''' interface's defaults.
    ''' </summary>
    Private Function New3DFrame(ByVal TempType As e3DFrameType, ByVal NumberStorys As Integer, _
            ByVal StoryHeight As Double, ByVal NumberBaysX As Integer, ByVal BayWidthX As Double, _
            ByVal NumberBaysY As Integer, ByVal BayWidthY As Double, _
            Optional ByVal Restraint As Boolean = True, Optional ByVal Beam As String = "Default", _
            Optional ByVal Column As String = "Default", Optional ByVal Area As String = "Default", _
            Optional ByVal NumberXDivisions As Integer = 4, _
            Optional ByVal NumberYDivisions As Integer = 4) As Integer _
            Implements cFile.New3DFrame

        Return ObjInner.New3DFrame(TempType, NumberStorys, StoryHeight, NumberBaysX, BayWidthX, NumberBaysY, _
            BayWidthY, Restraint, Beam, Column, Area, NumberXDivisions, NumberYDivisions)
    End Function

    Private Function NewBeam(ByVal NumberSpans As Integer, ByVal SpanLength As Double, _
            Optional ByVal Restraint As Boolean = True, Optional ByVal Beam As String = "Default") As Integer _
            Implements cFile.NewBeam

        Return ObjInner.NewBeam(NumberSpans, SpanLength, Restraint, Beam)
    End Function

    ''' <summary>
    ''' The division defaults differ per axis, with 5, 8 and 10 for X, Y and Z, and each is
    ''' forwarded as given.
    ''' </summary>
    Private Function NewSolidBlock(ByVal XWidth As Double, ByVal YWidth As Double, ByVal Height As Double, _
            Optional ByVal Restraint As Boolean = True, Optional ByVal Solid As String = "Default", _
            Optional ByVal NumberXDivisions As Integer = 5, Optional ByVal NumberYDivisions As Integer = 8, _
            Optional ByVal NumberZDivisions As Integer = 10) As Integer _
            Implements cFile.NewSolidBlock

        Return ObjInner.NewSolidBlock(XWidth, YWidth, Height, Restraint, Solid, NumberXDivisions, _
            NumberYDivisions, NumberZDivisions)
    End Function

    Private Function NewWall(ByVal NumberXDivisions As Integer, ByVal DivisionWidthX As Double, _
            ByVal NumberZDivisions As Integer, ByVal DivisionWidthZ As Double, Optional ByVal Restraint As Boolean = True, _
            Optional ByVal Area As String = "Default") As Integer _
            Implements cFile.NewWall

        ' NewWall takes a count and a width for X and for Z, in that order, with Area defaulting
        ' to "Default".
        Return ObjInner.NewWall(NumberXDivisions, DivisionWidthX, NumberZDivisions, DivisionWidthZ, Restraint, Area)
    End Function

#End Region


    ' Pass-through of the members the newer edition adds (as the bridge API's wrapper).
    Private Function cFile_GetFilePath(ByRef FilePath As String) As Integer Implements cFile.GetFilePath
        ' FilePath is ByRef so the value the inner call writes can reach the caller; the method is
        ' named cFile_GetFilePath, and the Implements clause alone binds it to cFile.GetFilePath.
        Return ObjInner.GetFilePath(FilePath)
    End Function
End Class
