Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Use this object to create instances of cOAPI by pointing it to the location of Zenlelix.OAPI.exe
''' </summary>
<Runtime.InteropServices.Guid("73BBA192-8B59-436D-978B-D02448D40CFF"), Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.None), Runtime.InteropServices.ComVisible(True)> _
Public Class Helper
    Implements cHelper
    Private Shared m_msgEval As String = "This feature is available only in the registered licensed versions"
    Private Shared m_msgEvalTitle As String = "Evaluation Version"

#Region " For Program Interface "
    ''' <summary>
    ''' Creates an instance of the cOAPI object from an external program i.e. ZenleLix.OAPI.exe
    ''' </summary>
    ''' <param name="progID">The progID of the computers os/app</param>
    ''' <returns>Returns the cOAPI object from ZenleLix.OAPI.exe</returns>
    Function CreateObjectProgID(ByVal progID As String) As cOAPI Implements cHelper.CreateObjectProgID
        ' Example: the progID "A.B" reads the environment variable "A_B_PATH". A null progID
        ' throws here.
        Dim fullPath As String = Environment.GetEnvironmentVariable(progID.Replace(".", "_") + "_PATH")
        ' If this environment variable exists, use it to bypass any COM searches for
        ' running OAPI.
        If (Not fullPath Is Nothing) AndAlso File.Exists(fullPath) Then
            Return CreateObject(fullPath)
        End If

        ' The registry lookup runs only when that variable is unset or names a missing file.
        ' Nothing is returned when no class ID or no usable path is found.
        Dim clsid As String = GetClassId(progID)
        If Not String.IsNullOrEmpty(clsid) Then
            fullPath = GetPath(clsid)
            If Not String.IsNullOrEmpty(fullPath) Then
                Return CreateObject(fullPath)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Which startup route is taken depends on whether the process has a managed entry assembly;
    ''' see IsCOM.
    ''' </summary>
    Function CreateObject(ByVal fullPath As String) As cOAPI Implements cHelper.CreateObject
        If IsCOM() Then
            Return StartCOM(fullPath)
        Else
            Return StartNET(fullPath)
        End If
    End Function


    Public Function GetObject(ByVal typeName As String) As cOAPI
        'This method is no longer necessary because all object information is contained in class ID keys.
        'However, some users may still depend on it, so leave it here just for their benefit.
        Try
            ' This throws when no object is registered under typeName. The empty Catch turns that
            ' into a Nothing result.
            Dim sapObject As Object = Runtime.InteropServices.Marshal.GetActiveObject(typeName)
            If Not sapObject Is Nothing Then
                Return New wOAPI(sapObject)
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Starts the Zenlelix.OAPI.exe and passes GUIDs to the process to allow seemless transfer of the cOAPI interface
    ''' between this process and the started process.
    ''' </summary>
    ''' <param name="fullPath">Path to the ZenleLix.OAPI.exe</param>
    ''' <returns>The GUID to listen for from the ZenleLix.OAPI.exe</returns>
    Private Function ShellOut(ByVal fullPath As String) As String
        ' guidString becomes the IPC port name returned to the caller. ID names the event that the
        ' started process signals.
        Dim guidString As String = System.Guid.NewGuid.ToString()
        Dim ID As String = System.Guid.NewGuid.ToString()
        ' The event is created before the process starts, so it already exists when the child
        ' opens it by name. It is a system-wide named event, so any process using the same name
        ' shares it.
        Dim finished = New EventWaitHandle(False, EventResetMode.AutoReset, ID)
        Dim apiProcess As New Process()
        Dim name As String = Assembly.GetExecutingAssembly().GetName().Name
        With apiProcess.StartInfo
            .FileName = fullPath
            .UseShellExecute = False
            ' Each value is quoted so it stays one argument. The order is port GUID, event name,
            ' this assembly's name, then /A.
            .Arguments = """" + guidString + """ """ + ID + """ """ + name + """" + " /A"
        End With
        ' The wait below returns once the started process sets the event or has exited.
        apiProcess.Start()
        'Just wait until the waithandle has been signaled.
        While Not finished.WaitOne(100)
            If apiProcess.HasExited Then Exit While
        End While
        apiProcess.Dispose()
        finished.Dispose()

        Return guidString
    End Function

    ''' <summary>
    ''' Starts the API process and fetches the reference to the ZenleLix Object Model
    ''' </summary>
    ''' <returns>A reference to the ZenleLix Object Model</returns>
    Private Function StartNET(ByVal fullPath As String) As cOAPI
        Dim guidString As String = ShellOut(fullPath)
        Dim remoteObject As String = "ipc://" + guidString + "/" + GetType(cOAPI).FullName
        ' Each TryCast yields Nothing instead of throwing when the proxy is not a cOAPI. In that
        ' case a message box is shown and Nothing is still returned.
        Dim ZenleLixObject As cOAPI = TryCast(TryCast(Activator.GetObject(GetType(MarshalByRefObject), remoteObject), MarshalByRefObject), cOAPI)
        If ZenleLixObject Is Nothing Then
            MsgBox("Could not start program!")
        End If
        Return ZenleLixObject
    End Function

    Private Function StartCOM(ByVal fullPath As String) As cOAPI
        Dim com_obj As String = ShellOut(fullPath)
        ' com_obj is a String, so the channel-name constructor of wOAPI is chosen rather than the
        ' Object one.
        Return New wOAPI(com_obj)
    End Function

    Private Function IsCOM() As Boolean
        ' GetEntryAssembly is Nothing when the process was started by unmanaged code, and that
        ' case is treated as COM.
        Dim exe As Assembly = Assembly.GetEntryAssembly
        Return exe Is Nothing
    End Function


    ''' <summary>
    ''' Gets the path to the latest version of Zenlelix.OAPI.exe on the computer
    ''' </summary>
    ''' <param name="clsid">The classId</param>
    ''' <returns>Path to Zenlelix.OAPI.exe</returns>
    Private Function GetPath(ByVal clsid As String) As String
        ' Keys are negated version digits, so ascending order puts the highest value first.
        ' Example: "1.2.3" becomes 123 and is stored as -123, ahead of "1.2.2" at -122.
        Dim oapiPaths As New SortedDictionary(Of Double, String)
        Try
            Dim masterKey As RegistryKey

            Dim PossibleRegPaths As New List(Of String)

            If System.Environment.Is64BitOperatingSystem Then
                masterKey = RegistryKey.OpenBaseKey(RegistryHive.ClassesRoot, RegistryView.Registry64)

                ' Wow6432Node is read first. When both views hold the same version key, the native
                ' CLSID entry read later overwrites it.
                PossibleRegPaths.Add("Wow6432Node\CLSID\" + clsid)
                PossibleRegPaths.Add("CLSID\" + clsid)
            Else
                masterKey = RegistryKey.OpenBaseKey(RegistryHive.ClassesRoot, RegistryView.Registry32)
                PossibleRegPaths.Add("CLSID\" + clsid)
            End If

            If Not masterKey Is Nothing Then
                Using (masterKey)
                    For Each RegPath In PossibleRegPaths
                        Dim classKey As RegistryKey = masterKey.OpenSubKey(RegPath)
                        If Not classKey Is Nothing Then
                            Using (classKey)
                                Dim inptSvrKey As RegistryKey = classKey.OpenSubKey("InProcServer32")
                                'Here, we want to add the paths of all the available OAPI's available.
                                If Not inptSvrKey Is Nothing Then
                                    Using (inptSvrKey)
                                        For Each ver As String In inptSvrKey.GetSubKeyNames()
                                            ' Subkeys whose name, with the dots removed, does not
                                            ' parse as a number are skipped.
                                            Dim importance As Double = 0
                                            'Sort the keys such that the newest software is chosen unless otherwise specified
                                            If Double.TryParse(ver.Replace(".", ""), importance) Then
                                                importance = -importance
                                                Dim cur_Value As RegistryKey = inptSvrKey.OpenSubKey(ver)
                                                If Not cur_Value Is Nothing Then
                                                    Using (cur_Value)
                                                        Dim p As Object = cur_Value.GetValue("CodeBase")

                                                        'We don't know how the error is thrown, so we can't catch it here.
                                                        'If it is not in the registry, then there was a failed install or it is not registered in the registry.

                                                        If Not p Is Nothing Then
                                                            ' A CodeBase that is not a valid URI is skipped, and
                                                            ' the scan goes on with the next version.
                                                            Dim myUri As Uri = Nothing
                                                            If Not Uri.TryCreate(CStr(p), UriKind.Absolute, myUri) Then Continue For
                                                            Dim OAPI_PATH As String = myUri.LocalPath
                                                            If File.Exists(OAPI_PATH) Then
                                                                If oapiPaths.ContainsKey(importance) Then
                                                                    oapiPaths(importance) = OAPI_PATH
                                                                Else
                                                                    oapiPaths.Add(importance, OAPI_PATH)
                                                                End If
                                                            End If
                                                        End If
                                                    End Using
                                                End If
                                            End If
                                        Next
                                    End Using
                                End If
                            End Using
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception

        End Try

        'Here we look to see if LorbeTor.dll exists in the folder with Zenlelix.OAPI.exe
        'If so, return that one, as it is the most up-to-date version.
        'If not, continue to look for the next version
        Dim OAPI_BASE As String = Assembly.GetExecutingAssembly().GetName().Name + ".dll"
        ' Returns the first path, the one with the highest version, whose folder also holds a DLL
        ' named after this assembly. Returns an empty string if none qualifies.
        For Each oapiPath In oapiPaths

            If File.Exists(Path.Combine(Path.GetDirectoryName(oapiPath.Value), OAPI_BASE)) Then
                Return oapiPath.Value
            End If
        Next


        Return ""
    End Function

    Private Function GetClassId(ByVal progId As String) As String
        ' Uses the default registry view and reads the default value of progId\CLSID. Any missing
        ' key gives an empty string.
        Using masterKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.ClassesRoot, RegistryView.Default)
            Dim classKey As RegistryKey = masterKey.OpenSubKey(progId)
            If classKey Is Nothing Then Return ""
            Using (classKey)
                Dim classId As RegistryKey = classKey.OpenSubKey("CLSID\")
                If classId Is Nothing Then Return ""
                Using (classId)
                    Dim p As Object = classId.GetValue(Nothing)
                    If Not p Is Nothing Then Return CStr(p)
                End Using
            End Using
        End Using
        Return ""
    End Function

End Class
