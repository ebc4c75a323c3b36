' Writes a DXF drawing by spreading its sections over scratch files in the application's temp
' path. Initialize writes the header, classes and tables into TempDXF.DXF and closes it, then
' calls Make42BLOCKS. It then opens EntitiesFile.txt with an ENTITIES section and leaves
' myTempFileNo pointing at that file. FinalizeWrite must come after Initialize: it closes the
' sections, closes the files, builds the output through MakeZ8EndOfFile and deletes the scratch
' text files.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr2D

<cClassID("6e0fbf97-b1f2-457e-b9fa-04ef1e499ed7")>
Partial Public Class cDXFWriter
    Inherits cGraphicFileWriter

    Const LineType_Cont As String = "CONTINUOUS"
    Const LineType_Center As String = "CENTER"
    Const LineType_Dashed As String = "DASHED"
    Const LineType_Hidden As String = "HIDDEN"

    Private myFileNo As Integer

    Private myTempFileNo As Integer
    Private myTempFile As String
    Private myFileName As String

    Private TempDirectory As String

    Private myLayers() As String
    Private myColors() As String

    ''' <summary>
    ''' MakeZ0IntialDXFfile resets this counter to 880 before any section is written.
    ''' </summary>
    Private Jhandle As Integer ' GroupCodes 5 must be unique
    Private myBlockFile As String
    Private BlockFileNumber As Integer
    Private DimFileNumber As Integer
    Private EntitiesFileNumber As Integer

    Private DimensionNumber As Integer

    Public Sub New(ByVal inFileName As String, ByVal inLayers() As String, ByVal inColors() As String)
        myFileName = inFileName
        myLayers = inLayers
        myColors = inColors
    End Sub

    Public Overrides Function Initialize() As FunctionResponse
        TempDirectory = Common.xApp.App.TempPath
        myTempFile = TempDirectory & "TempDXF.DXF"
        myTempFileNo = FreeFile()
        ' Output mode replaces any TempDXF.DXF left from an earlier run.
        FileOpen(myTempFileNo, myTempFile, OpenMode.Output)
        If MakeZ0IntialDXFfile(myTempFileNo, myLayers, myColors) Then
            Return FunctionResponse.OK
        Else
            Return FunctionResponse.NotOK
        End If
    End Function
    Public Overrides Function FinalizeWrite() As FunctionResponse

        MakeZ6FinalDXFfile(myTempFileNo)

        ' With no arguments, FileClose closes every file opened through FileOpen, including the
        ' entities file.
        FileClose()

        If (MakeZ8EndOfFile(myTempFile, myFileName)) Then
            ' One Try covers all three Kill calls, so a failed delete skips the rest; errors are
            ' swallowed and never change the result.
            Try ' Get rid of TEMP file created for copy
                Kill(TempDirectory & "EntitiesFile.txt")
                Kill(TempDirectory & "DimFile.txt")
                Kill(TempDirectory & "BlkFile.txt")
            Catch ex As Exception
            End Try
            Return FunctionResponse.OK
        Else
            Try ' Get rid of TEMP file created for copy
                Kill(TempDirectory & "EntitiesFile.txt")
                Kill(TempDirectory & "DimFile.txt")
                Kill(TempDirectory & "BlkFile.txt")
            Catch ex As Exception
            End Try
            Return FunctionResponse.NotOK
        End If
    End Function
    Private Function MakeZ0IntialDXFfile(ByRef inFileNO As Integer, ByRef Layers() As String, ByRef Colors() As String) As Boolean
        Dim newFileNo As Integer = inFileNO

        Jhandle = 880    ' GroupCodes 5 must be unique

        Make1HEADER(newFileNo)
        Make2CLASSES(newFileNo)
        MakeZ3TABLES(newFileNo, Layers, Colors)

        ' The temp DXF is finished here and closed before Make42BLOCKS runs.
        FileClose(newFileNo)
        Make42BLOCKS()

        newFileNo = FreeFile()
        FileOpen(newFileNo, TempDirectory & "EntitiesFile.txt", OpenMode.Output)
        PrintLine(newFileNo, "  0")
        PrintLine(newFileNo, "SECTION")
        PrintLine(newFileNo, "  2")
        PrintLine(newFileNo, "ENTITIES")

        ' FinalizeWrite passes this number to MakeZ6FinalDXFfile, so it now refers to the entities
        ' file.
        myTempFileNo = newFileNo
        Return True
    End Function

End Class
