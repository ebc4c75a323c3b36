Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Runs the register tool and the two unregister tools as their users do, in one folder laid out
''' like the installation, and reads Mono's registry after each.
''' </summary>
Public Class RegistrationTests

    ''' <summary>
    ''' RegisterTool writes the SAP2000 pair. The test writes the bridge pair itself, to show that
    ''' the SAP2000 unregister tool leaves it alone.
    ''' </summary>
    Private Const ProgIdApi As String = "ZENLELIX.SAP2000.API.SapObject"
    Private Const ClsidApi As String = "{B6B21850-FB75-41DE-85EC-BC9DBEC69BD3}"
    Private Const ProgIdBridge As String = "ZENLELIX.ZenleLixBridge.API.SapObject"
    Private Const ClsidBridge As String = "{D97522FC-08A0-47D9-A235-6B287616581D}"

    Private ReadOnly folder As String

    Public Sub New()
        ' The GUID gives each test instance its own folder. The space in the name means every tool
        ' path must be quoted, as Run does.
        folder = Path.Combine(Path.GetTempPath(), "reg tools " & Guid.NewGuid().ToString("N"))
        Dim bin As String = AppContext.BaseDirectory
        ' Lays out NativeAPI\x86 and NativeAPI\x64 as installed: dscom.exe under both of its
        ' names, plus an empty ZenleLixAPIv1.dll, next to which a type library is expected after
        ' registration.
        For Each bits As String In {"x86", "x64"}
            Dim sub_ As String = Path.Combine(folder, "NativeAPI", bits)
            Directory.CreateDirectory(sub_)
            File.Copy(Path.Combine(bin, "dscom.exe"), Path.Combine(sub_, "dscom.exe"))
            File.Copy(Path.Combine(bin, "dscom.exe"), Path.Combine(sub_, "dscom32.exe"))
            File.WriteAllText(Path.Combine(sub_, "ZenleLixAPIv1.dll"), "")
        Next
        File.Copy(Path.Combine(bin, "dscom.exe"), Path.Combine(folder, "regsvr32.exe"))
        For Each tool As String In {"RegisterTool.exe", "UnRegisterSAP2000.exe", "UnRegisterZenleLixBridge.exe"}
            File.Copy(Path.Combine(bin, tool), Path.Combine(folder, tool))
        Next
        ' Removes API keys left by an earlier run, so the Null checks below mean something; False
        ' makes a missing key no error.
        Registry.LocalMachine.DeleteSubKeyTree("Software\Classes\" & ProgIdApi, False)
        Registry.LocalMachine.DeleteSubKeyTree("Software\Classes\CLSID\" & ClsidApi, False)
    End Sub

    Private Function Run(tool As String, Optional workingDirectory As String = Nothing) As String
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(folder, tool) & """") With {
            .WorkingDirectory = If(workingDirectory, folder), .UseShellExecute = False, .RedirectStandardOutput = True}
        ' MONO_IOMAP=all has Mono match paths without regard to case and accept backslashes as
        ' separators.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using proc As Process = Process.Start(info)
            ' All output is read before WaitForExit, so a child that fills the pipe cannot block
            ' while the test waits on it.
            Dim output As String = proc.StandardOutput.ReadToEnd()
            proc.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>Reads a key's default value in a new application domain: Mono keeps the keys
    ''' that a domain has read, and the tools change them from other processes.</summary>
    Private Shared Function Value(key As String) As String
        ' The domain's base is the test binaries, so ReadValue's assembly loads inside it.
        Dim domain As AppDomain = AppDomain.CreateDomain("registry", Nothing, New AppDomainSetup With {.ApplicationBase = AppContext.BaseDirectory})
        Try
            domain.SetData("key", key)
            ' The key name and the value cross the domain boundary as strings through SetData and
            ' GetData.
            domain.DoCallBack(AddressOf ReadValue)
            Return CStr(domain.GetData("value"))
        Finally
            ' Unloading drops the domain and Mono's cached keys with it, so the next read sees
            ' what the tools changed.
            AppDomain.Unload(domain)
        End Try
    End Function

    Private Shared Sub ReadValue()
        Dim current As AppDomain = AppDomain.CurrentDomain
        ' Registry.GetValue returns Nothing when the key is missing, which the Null asserts rely
        ' on; the empty name reads the key's default value.
        current.SetData("value", Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Classes\" & CStr(current.GetData("key")), "", Nothing))
    End Sub

    Private Shared Sub Write(key As String, value As String)
        Using written As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Classes\" & key)
            written.SetValue("", value)
            ' Flush pushes the keys to Mono's store, so the tool processes started afterwards can
            ' see them.
            written.Flush()
        End Using
    End Sub

    <Fact>
    Public Sub RegisterThenUnregisterRemovesOnlyItsOwnKeys()
        ' Copying RegisterTool.exe as SAP2000.exe gives the tool an executable to register; the
        ' last test shows that without it no keys are written.
        File.Copy(Path.Combine(folder, "RegisterTool.exe"), Path.Combine(folder, "SAP2000.exe"))
        Dim output As String = Run("RegisterTool.exe")
        Assert.Contains("*** SAP2000 API Registration Tool ***", output)
        Dim exePath As String = Path.Combine(folder, "SAP2000.exe")
        Assert.Equal(ClsidApi, Value(ProgIdApi & "\CLSID"))
        ' LocalServer32 holds the executable's full path in quotes.
        Assert.Equal("""" & exePath & """", Value("CLSID\" & ClsidApi & "\LocalServer32"))
        Assert.Equal(ProgIdApi, Value("CLSID\" & ClsidApi & "\ProgId"))
        Assert.True(File.Exists(Path.Combine(folder, "NativeAPI", "x64", "ZenleLixAPIv1.tlb")))

        ' The bridge's keys, as its own register tool writes them.
        Write(ProgIdBridge & "\CLSID", ClsidBridge)
        Write("CLSID\" & ClsidBridge & "\LocalServer32", Path.Combine(folder, "ZenleLixBridge.exe"))

        output = Run("UnRegisterSAP2000.exe")
        Assert.Contains(" Unregistering SAP2000.exe... Done!", output)
        ' There is no SAP2000v1.dll in the folder, so that step reports the file as missing, and
        ' the keys below are still removed.
        Assert.Contains(" Unregistering SAP2000v1.dll... File not found!", output)
        Assert.Null(Value(ProgIdApi & "\CLSID"))
        Assert.Null(Value("CLSID\" & ClsidApi & "\LocalServer32"))
        ' The bridge's keys survive the SAP2000 unregister.
        Assert.Equal(ClsidBridge, Value(ProgIdBridge & "\CLSID"))

        output = Run("UnRegisterZenleLixBridge.exe")
        Assert.Contains(" Unregistering ZenleLixBridge.exe... Done!", output)
        Assert.Null(Value(ProgIdBridge & "\CLSID"))
        Assert.Null(Value("CLSID\" & ClsidBridge & "\LocalServer32"))

        ' Nothing left to remove: the entry that isn't there is reported.
        Assert.Contains(" Unregistering ZenleLixBridge.exe... Not registered!", Run("UnRegisterZenleLixBridge.exe"))
    End Sub

    <Fact>
    Public Sub RegisterStartedFromAnotherFolderFindsItsTools()
        ' Elsewhere holds only the system's regsvr32.exe, which Mono finds in the working directory.
        Dim elsewhere As String = Directory.CreateDirectory(Path.Combine(folder, "elsewhere")).FullName
        File.Copy(Path.Combine(folder, "regsvr32.exe"), Path.Combine(elsewhere, "regsvr32.exe"))
        Dim output As String = Run("RegisterTool.exe", elsewhere)
        ' With the working directory elsewhere, the NativeAPI tools must still be found from the
        ' tool's own folder: there is no "Cannot find" message, and the x86 type library is made.
        Assert.DoesNotContain("Cannot find", output)
        Assert.True(File.Exists(Path.Combine(folder, "NativeAPI", "x86", "ZenleLixAPIv1.tlb")))
    End Sub

    <Fact>
    Public Sub RegisterWithoutTheExecutableWritesNoKeys()
        ' No SAP2000.exe was copied in this test.
        Dim output As String = Run("RegisterTool.exe")
        Assert.Contains("File not found!", output)
        Assert.Null(Value(ProgIdApi & "\CLSID"))
    End Sub

End Class
