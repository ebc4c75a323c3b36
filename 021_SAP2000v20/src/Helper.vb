' Locates a program on disk, starts it in its own process and returns a cOAPI connected to it, or
' attaches to an instance that is already running. CreateObjectProgID turns a ProgID into an
' executable path, first through an environment variable and then through the registry via
' GetClassId and GetPath, and passes that path to CreateObject. CreateObject picks a COM or a .NET
' remoting route depending on whether a managed entry assembly exists. Both routes go through
' ShellOut, which launches the program and waits for it to signal a named event. The GUID string
' that ShellOut returns is what each route uses to reach the started process.
Imports System.Runtime.InteropServices

<GuidAttribute("7fed7adf-fb2a-43a9-817e-44849a7611dd")>
<ClassInterfaceAttribute(ClassInterfaceType.None)>
<ComVisible(true)>
   Public Class Helper
       Implements cHelper

       Private Shared m_msgEval As String = "This feature is available only in the registered licensed versions"
       Private Shared m_msgEvalTitle As String = "Evaluation Version"

       ''' <summary>
       ''' Resolves in two stages and stops at the first one that yields a usable path. If neither
       ''' stage does, Nothing is returned rather than an exception being thrown.
       ''' </summary>
       Private Function cHelper_CreateObjectProgID(progID As String) As cOAPI Implements cHelper.CreateObjectProgID
           ' The variable name is built from the ProgID by replacing each dot with an underscore
           ' and appending "_PATH". For example, "Vendor.App.Object" reads Vendor_App_Object_PATH.
           ' When that variable names an existing file, it overrides whatever the registry says.
           Dim path As String = System.Environment.GetEnvironmentVariable(progID.Replace("."c, "_"c) & "_PATH")
           If (path IsNot Nothing) AndAlso System.IO.File.Exists(path) Then
               Return cHelper_CreateObject(path)
           End If
           ' Registry route: an empty CLSID or an empty path both end in Nothing, because
           ' GetClassId and GetPath return "" on failure.
           Dim clsid As String = GetClassId(progID)
           If Not String.IsNullOrEmpty(clsid) Then
               path = GetPath(clsid)
               If Not String.IsNullOrEmpty(path) Then
                   Return cHelper_CreateObject(path)
               End If
           End If
           Return Nothing
       End Function

       Private Function cHelper_CreateObject(fullPath As String) As cOAPI Implements cHelper.CreateObject
           ' Both branches launch fullPath. The only difference is how the caller then talks to
           ' the new process.
           If IsCOM() Then
               Return StartCOM(fullPath)
           Else
               Return StartNET(fullPath)
           End If
       End Function

       ''' <summary>
       ''' Returns an active object of the specified type.
       ''' </summary>
       ''' <param name="typeName">object type name, for example "ZENLELIX.SAP2000.API.SapObject".</param>
       ''' <returns>
       ''' The object or Nothing if that type of object is not active.
       ''' </returns>
       ''' <remarks>
       ''' <list>
       ''' <item>Returns a reference to an already active object of the specified type.</item>
       ''' </list>
       ''' </remarks>
       Public Function GetObject(typeName As String) As cOAPI Implements cHelper.GetObject
           Dim rval As Object
           Try
               ' Any exception here, such as when no object is registered as active under
               ' typeName, is swallowed, so the method returns Nothing.
               rval = System.Runtime.InteropServices.Marshal.GetActiveObject(typeName)
               If rval IsNot Nothing Then
                   Return New wOAPI(rval)
               End If
           Catch ex As Exception
           End Try
           Return Nothing
       End Function

       Private Function ShellOut(fullPath As String) As String
           ' Fresh GUIDs for each launch keep the names unique, so concurrent launches do not
           ' share a channel or an event.
           Dim mutexId As String = System.Guid.NewGuid.ToString
           Dim eventId As String = System.Guid.NewGuid.ToString
           ' The event is auto-reset and starts unsignaled. It exists under its name before the
           ' process starts.
           Dim evt As New System.Threading.EventWaitHandle(False, Threading.EventResetMode.AutoReset, eventId)

           'Start the program in its own process
           Dim p = New System.Diagnostics.Process()
           Dim asmName = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name

           With p.StartInfo
               .FileName = fullPath
               .UseShellExecute = False
               ' This produces four arguments, for example "guid1" "guid2" "AsmName" /A. The
               ' quotes keep each value a single argument.
               .Arguments = """" & mutexId & """" & " """ & eventId & """" & " """ & asmName & """ /A"
           End With
           p.Start()

           ' wait for event, or for the program to exit without setting it
           While Not evt.WaitOne(100)
               If p.HasExited Then Exit While
           End While
           ' Disposing the Process object releases only the handle; the started program keeps
           ' running.
           p.Dispose()
           evt.Dispose()
           ' The mutex GUID is returned whether the event was set or the process exited.
           Return mutexId
       End Function

       Private Function StartNET(fullPath As String) As cOAPI
           Dim url As String = "ipc://" & ShellOut(fullPath) & "/" & GetType(cOAPI).FullName

           'We got our registered object!
           Dim objRef = System.Activator.GetObject(GetType(System.MarshalByRefObject), url)
           Dim ret = TryCast(objRef, System.MarshalByRefObject)
           Dim ifRet = TryCast(ret, cOAPI)
           ' A proxy that does not implement cOAPI triggers a message box, and Nothing is returned
           ' to the caller.
           If ifRet Is Nothing Then
               MsgBox("Could not start program!")
           End If
           Return ifRet
       End Function

       Private Function StartCOM(fullPath As String) As cOAPI
           ' The mutex GUID is handed to wOAPI as its channel name.
           Return New wOAPI(ShellOut(fullPath))
       End Function

       Private Function IsCOM() As Boolean
           ' GetEntryAssembly is Nothing when the process was not started by a managed executable.
           ' That case selects the COM route.
           Dim exe = Reflection.Assembly.GetEntryAssembly
           Return exe Is Nothing
       End Function

       Private Function GetPath(clsid As String) As String
           ' Versions are stored negated, so the ascending SortedDictionary yields the highest
           ' version first.
           Dim dicVerPath As New SortedDictionary(Of Double, String)
           Try
               Dim regKeyRoot As Microsoft.Win32.RegistryKey
               Dim subKeys As New List(Of String)
               ' On a 64-bit system, the 32-bit registration is scanned first and the native one
               ' second. A native entry for the same version therefore replaces the 32-bit one.
               If Environment.Is64BitOperatingSystem Then
                   regKeyRoot = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.ClassesRoot, Microsoft.Win32.RegistryView.Registry64)
                   subKeys.Add("Wow6432Node\CLSID\" & clsid)
                   subKeys.Add("CLSID\" & clsid)
               Else
                   regKeyRoot = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.ClassesRoot, Microsoft.Win32.RegistryView.Registry32)
                   subKeys.Add("CLSID\" & clsid)
               End If
               If regKeyRoot IsNot Nothing Then
                   Using regKeyRoot
                       For Each subKey In subKeys
                           Dim regKey = regKeyRoot.OpenSubKey(subKey)
                           If regKey IsNot Nothing Then
                               Using regKey
                                   Dim regKeyServer = regKey.OpenSubKey("InProcServer32")
                                   If regKeyServer IsNot Nothing Then
                                       Using regKeyServer
                                           For Each value In regKeyServer.GetSubKeyNames
                                               Dim ver As Double = 0
                                               ' Dots are removed before parsing. For example,
                                               ' subkey "20.0.0" gives 2000 and is stored as -2000,
                                               ' while "19.2.1" gives 1921 and is stored as -1921,
                                               ' so 20.0.0 is tried first. Subkeys that do not
                                               ' parse are skipped.
                                               If Double.TryParse(value.Replace(".", ""), ver) Then
                                                   ver = -ver ' To make it sort descending by version
                                                   Dim regKeyVersion = regKeyServer.OpenSubKey(value)
                                                   If regKeyVersion IsNot Nothing Then
                                                       Using regKeyVersion
                                                           Dim codeBase = regKeyVersion.GetValue("CodeBase")
                                                           If codeBase IsNot Nothing Then
                                                               ' A CodeBase that is not a valid URI is skipped, and
                                                               ' the scan goes on with the next version.
                                                               Dim codeBaseUri As Uri = Nothing
                                                               If Not Uri.TryCreate(CStr(codeBase), UriKind.Absolute, codeBaseUri) Then Continue For
                                                               Dim path As String = codeBaseUri.LocalPath
                                                               If System.IO.File.Exists(path) Then
                                                                   ' When the same version appears again, the later
                                                                   ' path wins.
                                                                   If dicVerPath.ContainsKey(ver) Then
                                                                       dicVerPath(ver) = path
                                                                   Else
                                                                       dicVerPath.Add(ver, path)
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
               ' Registry key not found or File does not exists in Registry key 
           End Try

           ' A candidate is accepted only if a DLL named after this assembly sits in the same
           ' folder. Entries collected before any registry exception are still considered here.
           Dim strApiDLL As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".dll"
           For Each kvp In dicVerPath
               If System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(kvp.Value), strApiDLL)) Then
                   Return kvp.Value
               End If
           Next

           ' An empty string means no candidate qualified; CreateObjectProgID treats it as
           ' failure.
           Return ""
       End Function

       Private Function GetClassId(progId As String) As String
           ' The ProgID's CLSID is read from HKEY_CLASSES_ROOT in the default registry view. A
           ' missing key at any level gives "".
           Using regKeyRoot = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.ClassesRoot, Microsoft.Win32.RegistryView.Default)
               Dim regKey = regKeyRoot.OpenSubKey(progId)
               If regKey Is Nothing Then Return ""
               Using regKey
                   Dim regKeyClsid = regKey.OpenSubKey("CLSID\")
                   If regKeyClsid Is Nothing Then Return ""
                   Using regKeyClsid
                       ' Passing Nothing reads the key's default (unnamed) value, which holds the
                       ' CLSID string.
                       Dim val = regKeyClsid.GetValue(Nothing)
                       If val IsNot Nothing Then
                           Return CStr(val)
                       End If
                   End Using
               End Using
           End Using
           Return ""
       End Function

   End Class
