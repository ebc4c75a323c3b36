Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Undoes what the register tool wrote: the ProgID and CLSID keys of the automation object, the
''' local-server entries of the main executable and the type and comhost libraries of the API.
''' Each function prints its errors and returns True when its step is done.
''' </summary>
Public Class cUnRegister

    Friend Const ClassesKey As String = "Software\Classes"

    ''' <summary>
    ''' Removes a COM class by its ProgID: the ProgID key and the CLSID key that it names.
    ''' </summary>
    Public Shared Function UnregisterCOM(progId As String) As Boolean
        Try
            Using classes As RegistryKey = Registry.LocalMachine.OpenSubKey(ClassesKey, True)
                If classes Is Nothing OrElse Not DeleteProgId(classes, progId) Then
                    Console.WriteLine("Not registered!")
                    Return False
                End If
            End Using
            Return True
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unregisters a .NET file of the API. An executable loses the CLSID keys whose LocalServer32
    ''' names it, with their ProgIDs; a library loses its type library and its comhost library,
    ''' through the same tools in NativeAPI\x86 or NativeAPI\x64 that registered them. With
    ''' otherBitness the pass is for the bitness opposite to this process.
    ''' </summary>
    Public Shared Function UnregisterNET(fileName As String, otherBitness As Boolean) As Boolean
        Try
            If fileName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                Return UnregisterLocalServer(fileName)
            End If
            Dim folder As String = If(Environment.Is64BitProcess = otherBitness, "NativeAPI\x86\", "NativeAPI\x64\")
            Dim execPath As String = Path.Combine(AppContext.BaseDirectory, folder & If(Environment.Is64BitProcess = otherBitness, "dscom32.exe", "dscom.exe"))
            Dim inFilePath As String = Path.Combine(AppContext.BaseDirectory, folder & fileName)
            If Not File.Exists(inFilePath) Then
                Console.WriteLine("File not found!")
                Return False
            End If
            RunTool(execPath, "tlbunregister """ & Path.ChangeExtension(inFilePath, "tlb") & """", "unregister type library")
            RunTool("regsvr32.exe", "/u /s """ & Path.ChangeExtension(inFilePath, "comhost.dll") & """", "unregister comhost dll")
            Return True
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
            Return False
        End Try
    End Function

    Private Shared Function UnregisterLocalServer(fileName As String) As Boolean
        Dim found As Boolean = False
        Using classes As RegistryKey = Registry.LocalMachine.OpenSubKey(ClassesKey, True),
              clsids As RegistryKey = classes?.OpenSubKey("CLSID", True)
            If clsids IsNot Nothing Then
                For Each clsid As String In clsids.GetSubKeyNames()
                    Dim server As String = Nothing, progId As String = Nothing
                    Using key As RegistryKey = clsids.OpenSubKey(clsid & "\LocalServer32")
                        If key IsNot Nothing Then server = CStr(key.GetValue(""))
                    End Using
                    If server Is Nothing OrElse Not String.Equals(Path.GetFileName(server.Trim(""""c).Replace("\", "/")), fileName, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Using key As RegistryKey = clsids.OpenSubKey(clsid & "\ProgId")
                        If key IsNot Nothing Then progId = CStr(key.GetValue(""))
                    End Using
                    If progId IsNot Nothing Then classes.DeleteSubKeyTree(progId, False)
                    clsids.DeleteSubKeyTree(clsid, False)
                    found = True
                Next
            End If
        End Using
        If Not found Then Console.WriteLine("Not registered!")
        Return found
    End Function

    ''' <summary>Deletes a ProgID key and the CLSID key that it names; False when it is not there.</summary>
    Friend Shared Function DeleteProgId(classes As RegistryKey, progId As String) As Boolean
        Dim clsid As String = Nothing
        Using key As RegistryKey = classes.OpenSubKey(progId)
            If key Is Nothing Then Return False
            Using clsidKey As RegistryKey = key.OpenSubKey("CLSID")
                If clsidKey IsNot Nothing Then clsid = CStr(clsidKey.GetValue(""))
            End Using
        End Using
        classes.DeleteSubKeyTree(progId, False)
        If Not String.IsNullOrEmpty(clsid) Then classes.DeleteSubKeyTree("CLSID\" & clsid, False)
        Return True
    End Function

    Private Shared Sub RunTool(execPath As String, arguments As String, what As String)
        Dim proc As New Process()
        proc.StartInfo.FileName = execPath
        proc.StartInfo.Arguments = arguments
        proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        If Not proc.Start() Then
            Console.WriteLine("Error: Could not " & what)
        Else
            proc.WaitForExit()
            If proc.ExitCode <> 0 Then Console.WriteLine("Error: Failed to " & what)
        End If
    End Sub

End Class
