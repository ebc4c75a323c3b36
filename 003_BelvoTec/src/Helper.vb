Imports System.Threading
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO

''' <summary>
''' Exposed to COM under this fixed GUID with no class interface, so clients reach it only through
''' cHelper; COM clients registered against this GUID stop finding the class if it changes.
''' </summary>
<Guid("66A71EB8-891A-4341-BABA-920826B94737")>
<ClassInterface(ClassInterfaceType.None)>
<ComVisible(True)>
Public Class Helper
    Implements cHelper

    Private Shared m_msgRemoteAPI As String = _
      "This feature is not yet available only in the registered licensed versions."

    ' cHelper

    Private Shared m_OAPIVersionNumber As Double = -1

    ''' <summary>
    ''' All host and port variants throw NotImplementedException with the shared message; only local
    ''' creation and attachment return objects.
    ''' </summary>
    Private Function CreateObjectHost(ByVal hostName As String, ByVal fullPath As String) As cOAPI Implements cHelper.CreateObjectHost
        Throw New NotImplementedException(m_msgRemoteAPI)
    End Function

    Private Function CreateObjectHostPort(ByVal hostName As String, ByVal portNumber As Integer, ByVal fullPath As String) As cOAPI Implements cHelper.CreateObjectHostPort
        Throw New NotImplementedException(m_msgRemoteAPI)
    End Function

    Private Function CreateObjectProgIDHost(ByVal hostName As String, ByVal progID As String) As cOAPI Implements cHelper.CreateObjectProgIDHost
        Throw New NotImplementedException(m_msgRemoteAPI)
    End Function

    Private Function CreateObjectProgIDHostPort(ByVal hostName As String, ByVal portNumber As Integer, ByVal progID As String) As cOAPI Implements cHelper.CreateObjectProgIDHostPort
        Throw New NotImplementedException(m_msgRemoteAPI)
    End Function

    Private Function GetObjectHost(ByVal hostName As String, ByVal progID As String) As cOAPI Implements cHelper.GetObjectHost
        Throw New NotImplementedException(m_msgRemoteAPI)
    End Function

    Private Function GetObjectHostPort(ByVal hostName As String, ByVal portNumber As Integer, ByVal progID As String) As cOAPI Implements cHelper.GetObjectHostPort
        Throw New NotImplementedException(m_msgRemoteAPI)
    End Function

    Private Shared ReadOnly Property OAPIVersionNumber As Double
        Get
            ' -1 marks the value as not read yet. It is read once per process and then cached,
            ' including the 0 stored on failure, so a failed read is never retried.
            If m_OAPIVersionNumber = -1 Then
                Try
                    Dim v As FileVersionInfo
                    v = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
                    ' The major and minor file version parts become one number, minor scaled by
                    ' 1/1000. For example, file version 24.1 gives 24.001 and 24.12 gives 24.012.
                    m_OAPIVersionNumber = v.FileMajorPart + 0.001 * v.FileMinorPart
                Catch ex As Exception
                    m_OAPIVersionNumber = 0
                End Try
            End If
            Return m_OAPIVersionNumber
        End Get
    End Property

    ''' <summary>
    ''' Any exception during lookup or start is swallowed and the caller gets Nothing.
    ''' </summary>
    Private Function CreateObjectProgID(ByVal progID As String) As cOAPI Implements cHelper.CreateObjectProgID
        Try
            ' Look for Environemnt Variable first
            Dim fullPath = System.Environment.GetEnvironmentVariable(progID.Replace(".", "_") + "_PATH")
            ' The environment variable takes precedence over the registry. Its name is the progID
            ' with dots turned into underscores plus "_PATH", so "A.B" reads A_B_PATH. A path that
            ' does not exist falls through to the registry lookup.
            If fullPath IsNot Nothing AndAlso File.Exists(fullPath) Then
                Return CreateObject(fullPath)
            End If

            ' Look for specific progID
            Dim classId = GetClassId(progID)
            If Not String.IsNullOrEmpty(classId) Then
                fullPath = GetPath(classId)
                If Not String.IsNullOrEmpty(fullPath) AndAlso File.Exists(fullPath) Then
                    Return CreateObject(fullPath)
                End If
            End If
        Catch ex As Exception
        End Try

        Return Nothing
    End Function

    Private Function CreateObject(ByVal fullPath As String) As cOAPI Implements cHelper.CreateObject
        Return StartAPIWrapper(fullPath)
    End Function

    Private Function GetObject(ByVal typeName As String) As cOAPI Implements cHelper.GetObject
        Try
            Dim objInner = NativeMethods.GetActiveObject(typeName)
            If (objInner IsNot Nothing) Then
                Dim sapObj = TryCast(objInner, cOAPI)
                ' If the running object does not implement cOAPI, Double.MaxValue is passed as its
                ' version.
                Dim objVersionNumber = If(sapObj IsNot Nothing, sapObj.GetOAPIVersionNumber(), Double.MaxValue)
                Return New wOAPI(objInner, objVersionNumber)
            End If
        Catch ex As Exception
        End Try

        Return Nothing
    End Function

    Private Function GetObjectProcess(ByVal typeName As String, ByVal pid As Integer) As cOAPI Implements cHelper.GetObjectProcess
        Try
            ' The object is looked up in the running object table under the name "progID:pid",
            ' which ties it to one started process.
            Dim objInner = NativeMethods.GetObjectFromROT(typeName + ":" + pid.ToString)
            If (objInner IsNot Nothing) Then
                Dim sapObj = TryCast(objInner, cOAPI)
                Dim objVersionNumber = If(sapObj IsNot Nothing, sapObj.GetOAPIVersionNumber(), Double.MaxValue)
                Return New wOAPI(objInner, objVersionNumber)
            End If
        Catch ex As Exception
        End Try

        Return Nothing
    End Function

    Private Function GetOAPIVersionNumber() As Double Implements cHelper.GetOAPIVersionNumber
        ' 0 means the version could not be read, and that is reported to callers as -1.
        If OAPIVersionNumber <> 0 Then
            Return OAPIVersionNumber
        End If
        Return -1 ' -1 for dll
    End Function

    Private Function ShellOut(ByVal fullPath As String, _
                              ByVal compatibilityMode As Boolean) As Integer
        If Not compatibilityMode Then
            Return ShellOutV2(fullPath)
        End If
        Return ShellOutV1(fullPath)
    End Function

    Private Function ShellOutV2(ByVal fullPath As String) As Integer
        Dim guidPid As String = Guid.NewGuid().ToString()
        Dim guidSync As String = Guid.NewGuid().ToString()
        ' This named event is shared with the started process through its arguments. The wait
        ' below returns once that process sets the event or has exited.
        Dim hSync As New EventWaitHandle(False, EventResetMode.AutoReset, guidSync)
        Dim proc As New Process()
        Dim appName = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name
        Dim versionNumber As String = GetOAPIVersionNumber.ToString()

        ' For some reason the System.Diagnostics.Process class requires that
        ' the filename be case sensitive or else it adds an extension.
        ' Therefore, here we are attempting to reconstruct the case sensitive file path.
        ' Since com and .net are both case insensitive I see no way of
        ' retrieving the case sensitive path from the API
        With proc.StartInfo
            .FileName = GetCaseSensitivePath(fullPath)
            ' EnvironmentVariables on StartInfo take effect only when UseShellExecute is False.
            .UseShellExecute = False
            ' The argument order is pid GUID, sync GUID, this assembly's name, then /A, each
            ' quoted so spaces survive.
            .Arguments = """" & guidPid & """ """ & guidSync & """ """ & appName & """ /A"
            .EnvironmentVariables.Add("ZENLELIX_VERSION_API", versionNumber)
            .WorkingDirectory = Path.GetDirectoryName(fullPath)
        End With
        proc.Start()

        ' Wait for process to start by listening on the named wait handle object
        While Not hSync.WaitOne(100)
            If proc.HasExited Then Exit While
        End While

        Dim pid As Integer = proc.Id
        proc.Dispose()
        hSync.Dispose()
        Return pid
    End Function

    Private Function ShellOutV1(ByVal fullPath As String) As Integer
        Dim windowTitle As String = System.IO.Path.GetFileNameWithoutExtension(fullPath)
        Dim proc As New Process()

        ' For some reason the System.Diagnostics.Process class requires that
        ' the filename be case sensitive or else it adds an extension.
        ' Therefore, here we are attempting to reconstruct the case sensitive file path.
        ' Since com and .net are both case insensitive I see no way of
        ' retrieving the case sensitive path from the API
        With proc.StartInfo
            .FileName = GetCaseSensitivePath(fullPath)
            .UseShellExecute = False
            .WorkingDirectory = System.IO.Path.GetDirectoryName(fullPath)
        End With
        proc.Start()

        ' Wait for process to start by listening on the named wait handle object
        If proc.WaitForInputIdle() Then
            ' Our process does not currently have an event loop
            ' Use MessageQueue API to wait on WM_INPUTIDLE message
            While True
                proc.Refresh()
                If proc.Responding Then Exit While
                Thread.Sleep(100)
            End While

            ' Wait until main window has the correct title
            While True
                proc.Refresh()
                If proc.MainWindowHandle = IntPtr.Zero Then
                    Thread.Sleep(100)
                    Continue While
                End If
                While True
                    proc.Refresh()
                    If proc.MainWindowTitle.StartsWith(windowTitle, StringComparison.InvariantCultureIgnoreCase) Then Exit While
                    Thread.Sleep(100)
                End While
                Exit While
            End While
        End If

        Return proc.Id
    End Function

    Private Function StartAPIWrapper(ByVal fullPath As String) As cOAPI
        Dim ret As cOAPI = Nothing
        ' A path that does not exist returns Nothing without starting anything.
        If (Not File.Exists(fullPath)) Then
            Return ret
        End If

        ' Specify the version the new API was exposed	
        Dim progID As String = String.Empty
        Dim versionNewApi As IComparable = Nothing
        '  [major, minor, build]
        Dim versionShellOut As IComparable = Nothing
        '  [major, minor]
        Dim versionNoCompatibilityMode As IComparable = Nothing
        '  [major, minor]

        progID = "ZENLELIX.ZenleLixBridge.API.SapObject"
        ' These tuples are compared element by element against the executable's product version
        ' (major, minor, build; revision ignored). Below 21.0.0 nothing is started and Nothing is
        ' returned. From 24.1.0 the new process is attached by PID, and between those versions it
        ' is found by progID among active objects.
        versionNewApi = Tuple.Create(21, 0, 0)
        versionShellOut = Tuple.Create(24, 1, 0)
        ' NOTE: Configure if versionNoCompatibilityMode is different from versionShellOut

        If Not String.IsNullOrEmpty(progID) Then
            Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(fullPath)
            Dim apiVersion As Tuple(Of Integer, Integer, Integer) = Tuple.Create(fvi.ProductMajorPart, fvi.ProductMinorPart, fvi.ProductBuildPart)

            ' Support for new API (old API is no longer supported)
            If versionNewApi.CompareTo(apiVersion) <= 0 Then
                ' If using an API version with default compatibility mode
                Dim compatibilityMode = False
                If versionNoCompatibilityMode IsNot Nothing Then
                    ' versions with no compatibility mode
                    compatibilityMode = versionNoCompatibilityMode.CompareTo(apiVersion) > 0
                End If

                If versionShellOut.CompareTo(apiVersion) <= 0 Then
                    Dim pid As Integer = ShellOut(fullPath, compatibilityMode)
                    ' Attaching by the PID of the process just started avoids picking up another
                    ' running instance registered under the same progID.
                    ret = GetObjectProcess(progID, pid)
                Else
                    Dim objInner = Nothing
                    Try
                        ' Ensure there is no active Sap object of the same type
                        objInner = NativeMethods.GetActiveObject(progID)
                    Catch ex As Exception

                    End Try
                    ' In this branch the object is found only by progID, so whichever instance is
                    ' registered as active is returned.
                    If (objInner Is Nothing) Then
                        ' Nothing is running, shell out to a new one
                        ShellOut(fullPath, compatibilityMode)
                        ret = GetObject(progID)
                    Else
                        ' Ensure this process is no longer hooked into ROT
                        ' And checking if DllRegisterServer changes work
                        Dim sapObjInner = TryCast(objInner, cOAPI)
                        If (sapObjInner IsNot Nothing) Then
                            ' The existing instance is removed from the active object registration
                            ' first, so the following GetObject can return the newly started
                            ' process rather than the old one.
                            sapObjInner.UnsetAsActiveObject()
                        End If
                        ' Something is already running, ShellOut to another
                        ' but make sure DllRegisterServer entries point to us
                        ShellOut(fullPath, compatibilityMode)
                        ret = GetObject(progID)
                    End If
                End If
            End If
        End If

        Return ret
    End Function

    ' Returns a string path for the specified "CLSID" (disregarding the version specified on
    ' HKEY_CLASSES_ROOT\CLSID) by matching the version number both in <CodeBase> and the 
    ' COM server full path specified on the registry. 
    Private Shared Function GetPath(ByVal clsid As String) As String
        ' Dictionary is more efficient than hashtable.
        Dim mapVersionPath As New SortedDictionary(Of Tuple(Of Integer, Integer, Integer, Integer), String)()

        Try
            Dim subkeyNames As List(Of String) = New List(Of String)()
            Dim regRoot As RegistryKey
            ' On a 64-bit OS both the 32-bit (Wow6432Node) and native registrations are scanned,
            ' in that order.
            If (Environment.Is64BitOperatingSystem) Then
                regRoot = RegistryKey.OpenBaseKey(RegistryHive.ClassesRoot, RegistryView.Registry64)
                subkeyNames.Add("Wow6432Node\CLSID\" + clsid)
                subkeyNames.Add("CLSID\" + clsid)
            Else
                regRoot = RegistryKey.OpenBaseKey(RegistryHive.ClassesRoot, RegistryView.Registry32)
                subkeyNames.Add("CLSID\" + clsid)
            End If

            If (Not regRoot Is Nothing) Then
                Using regRoot

                    ' Both out-of-process and in-process server registrations are searched.
                    Dim combRegPaths() As String = {"LocalServer32", "InProcServer32"}
                    For Each subkeyName As String In subkeyNames
                        Dim regKey = regRoot.OpenSubKey(subkeyName)
                        If (Not regKey Is Nothing) Then
                            Using regKey
                                For Each pathName As String In combRegPaths
                                    Dim pathKey As RegistryKey = regKey.OpenSubKey(pathName)
                                    If (Not pathKey Is Nothing) Then
                                        Using pathKey
                                            Dim versions() As String = pathKey.GetSubKeyNames()
                                            For Each version As String In versions
                                                Dim subkey As RegistryKey = pathKey.OpenSubKey(version)
                                                If (Not subkey Is Nothing) Then
                                                    Using subkey
                                                        ' Prefer CodeBase, then default value
                                                        Dim codebase = subkey.GetValue("CodeBase")
                                                        If codebase Is Nothing Then
                                                            codebase = subkey.GetValue("")
                                                        End If
                                                        If (Not codebase Is Nothing) Then
                                                            ' A value that is neither an absolute path nor a
                                                            ' URI is skipped, and the scan goes on with the
                                                            ' next version.
                                                            Dim codebaseUrl As Uri = Nothing
                                                            If Not Uri.TryCreate(CStr(codebase), UriKind.Absolute, codebaseUrl) Then Continue For
                                                            Dim localFilePath As String = codebaseUrl.LocalPath
                                                            If (File.Exists(localFilePath)) Then
                                                                ' This is version number in CodeBase value
                                                                ' It is important to remember that this number is discarded.
                                                                ' Otherwise, chances are the path was the Tag name or Major version of the .exe or .dll file
                                                                ' Sometimes <version> is "Class" in CLSID\{...}\<version>")

                                                                Dim validPath As Boolean = True

                                                                ' The version subkey name is parsed as up to four
                                                                ' dot-separated integers, padded with zeros. For
                                                                ' example, "24.1" gives (24,1,0,0). A non-numeric
                                                                ' name such as "Class" makes validPath False and the
                                                                ' entry is skipped.
                                                                Dim components() As String = version.Split(New Char() {"."c})
                                                                Dim len As Int32 = components.Length
                                                                Dim numbers() As Int32 = New Int32(0 To 3) {}
                                                                For i As Int32 = 0 To len - 1
                                                                    If Not Int32.TryParse(components(i), numbers(i)) Then
                                                                        validPath = False
                                                                    End If
                                                                Next
                                                                ' Ensure a full tuple
                                                                For i As Int32 = len To 3
                                                                    numbers(i) = 0
                                                                Next

                                                                If validPath Then
                                                                    ' Components are negated so the ascending
                                                                    ' SortedDictionary yields the newest version first.
                                                                    ' For example, 24.1 keys as (-24,-1,0,0), which
                                                                    ' sorts before 23.0's (-23,0,0,0).
                                                                    Dim key As Tuple(Of Integer, Integer, Integer, Integer) = Tuple.Create(-numbers(0), -numbers(1), -numbers(2), -numbers(3))
                                                                    ' Duplicate versions overwrite earlier ones, so
                                                                    ' later scans win: native over Wow6432Node, and
                                                                    ' InProcServer32 over LocalServer32.
                                                                    If mapVersionPath.ContainsKey(key) Then
                                                                        mapVersionPath(key) = localFilePath
                                                                    Else
                                                                        mapVersionPath.Add(key, localFilePath)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End Using
                                                End If
                                            Next
                                        End Using
                                    End If
                                Next
                            End Using
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ' registry
        End Try

        ' Look for most recent version, sorting the map in descending order
        ' (Visual Studio 2008 does not allow me to reverse the sort direction in SortedDictionary constructor)
        Dim libraryPath As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & ".dll"
        ' Returns the newest registered path whose folder also contains this assembly's DLL. When
        ' no path qualifies, the method returns an empty string.
        For Each versionPath As String In mapVersionPath.Values
            If File.Exists(Path.Combine(Path.GetDirectoryName(versionPath), libraryPath)) Then
                Return versionPath
            End If
        Next

        ' If no version was found, return an empty string
        Return ""
    End Function

    Private Shared Function GetClassId(ByVal progId As String) As String
        Using regRoot As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.ClassesRoot, RegistryView.Default)
            Dim key As RegistryKey = regRoot.OpenSubKey(progId)
            If key Is Nothing Then Return ""
            Using key
                ' The class id is the default value of the progID's CLSID subkey. A missing key or
                ' value yields an empty string.
                Dim clsid As RegistryKey = key.OpenSubKey("CLSID\")
                If clsid Is Nothing Then Return ""
                Using clsid
                    Dim result = clsid.GetValue(Nothing)
                    If (result IsNot Nothing) Then Return CStr(result)
                End Using
            End Using
        End Using
        Return ""
    End Function

    ' For some reason the System.Diagnostics.Process class requires that
    ' the filename be case sensitive or else it adds an extension.
    ' Therefore, here we are attempting to reconstruct the case sensitive file path.
    ' Since com and .net are both case insensitive I see no way of
    ' retrieving the case sensitive path from the API
    Private Shared Function GetCaseSensitivePath(ByVal filePath As String) As String
        Dim result As String = filePath
        Try
            Dim directoryName = Path.GetDirectoryName(filePath)
            Dim fileName = Path.GetFileName(filePath)
            ' The file name is used as the search pattern, so the match comes back with its
            ' on-disk casing. If anything fails or nothing matches, the input path is returned
            ' unchanged.
            Dim other = Directory.GetFiles(directoryName, fileName).FirstOrDefault()
            If (Not String.IsNullOrWhiteSpace(other)) Then
                result = other
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
End Class

''' <summary>
''' Forwards every cOAPI member to the wrapped object.
''' </summary>
Friend Class wOAPI
    Inherits cWrapper(Of cOAPI)
    Implements cOAPI

    ' cOAPI

    Private Function ApplicationExit(ByVal FileSave As Boolean) As Integer Implements cOAPI.ApplicationExit
        Return ObjInner.ApplicationExit(FileSave)
    End Function

    Private ReadOnly Property SapModel() As cSapModel Implements cOAPI.SapModel
        Get
            ' The model wrapper is created on first access and the same instance is reused
            ' afterwards.
            If m_SapModel Is Nothing Then
                m_SapModel = New wSapModel(SafeProp(Function(t As cOAPI) t.SapModel), OAPIVersionNumberGUI)
            End If
            Return m_SapModel
        End Get
    End Property
    Private m_SapModel As wSapModel

    Private Function GetOAPIVersionNumber() As Double Implements cOAPI.GetOAPIVersionNumber
        Return ObjInner.GetOAPIVersionNumber()
    End Function

    Private Function Hide() As Integer Implements cOAPI.Hide
        Return ObjInner.Hide()
    End Function
    Private Function Unhide() As Integer Implements cOAPI.Unhide
        Return ObjInner.Unhide()
    End Function
    Private Function Visible() As Boolean Implements cOAPI.Visible
        Return ObjInner.Visible()
    End Function
    Private Function SetAsActiveObject() As Integer Implements cOAPI.SetAsActiveObject
        Return ObjInner.SetAsActiveObject()
    End Function
    Private Function UnsetAsActiveObject() As Integer Implements cOAPI.UnsetAsActiveObject
        Return ObjInner.UnsetAsActiveObject()
    End Function
    Private Function InternalExec(ByVal operation As Integer) As Integer Implements cOAPI.InternalExec
        Return ObjInner.InternalExec(operation)
    End Function

    Private Function ApplicationStart(Optional ByVal Units As eUnits = eUnits.kip_in_F, Optional ByVal visible As Boolean = True, Optional ByVal FileName As String = "") As Integer Implements cOAPI.ApplicationStart
        Return ObjInner.ApplicationStart(Units, visible, FileName)
    End Function

    ' Implementation

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
        modOAPI.AddResolveEventHandler()
    End Sub

End Class
