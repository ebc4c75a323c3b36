' Unregisters the bridge's components and then removes leftover registrations for its ProgIDs and
' GUIDs. Each listed .NET assembly is first unregistered with False as the second argument. On a
' 64-bit OS, a second pass calls UnregisterNET with True on a shorter list, labelled as the other
' bitness. A final cleanup call gets the bridge's current and earlier identifiers plus the
' compatibility object's identifiers.
Imports System.Environment
Imports UnRegisterZenleLixBridge.cUnRegister

Module UnregisterModule

    ' Modern names
    Const GUID_CSIBRIDGEV1 = "{90E6FA90-2F6D-4D52-A9C0-35490CB81CC3}" 'previous GUID
    Const GUID_CSIBRIDGE = "{D97522FC-08A0-47D9-A235-6B287616581D}"
    Const PROGID_CSIBRIDGE = "ZENLELIX.ZenleLixBridge.API.SapObject"
    Const PROGID_CSIBRIDGEV1 = "BelvoTec" 'ZenleLixBridge


    ' Modern names
    Const GUID_CSIAPIV1 = "{F896D55D-8BDF-4232-B9AB-4B210897A81D}" 'ZenleLixAPIv1
    Const PROGID_CSIAPIV1 = "ZenleLixAPIv1" 'compatibility object


    Public Sub Main()

        ' This list starts empty, so the COM unregistration loop below runs zero times.
        Dim progids_com As New List(Of String)(
             {})

        'Previous PROGIDs left after any unregistration
        Dim progids_dotnet_32 As New List(Of String)(
                                                {"ZenleLixBridge.exe",
                                                 "ZenleLixAPIv1.dll",
                                                 "BelvoTec.dll"})
        ' Unlike the 32-bit list, this one has no ZenleLixBridge.exe, so the executable is
        ' unregistered in the 32-bit pass only.
        Dim progids_dotnet_64 As New List(Of String)(
                                                {"ZenleLixAPIv1.dll",
                                                 "BelvoTec.dll"})

        Console.WriteLine()
        Console.WriteLine("*** ZenleLixBridge API Unregistration Tool ***")
        Console.WriteLine()


        For Each progid As String In progids_com
            Console.Write(" Unregistering {0}... ", progid)
            ' "Done!" is printed only when the call returns True; otherwise the progress line is
            ' left unfinished and the next output continues on it.
            If UnregisterCOM(progid) Then Console.WriteLine("Done!")
        Next

        For Each progid As String In progids_dotnet_32
            Console.Write(" Unregistering {0}... ", progid)
            If UnregisterNET(progid, False) Then Console.WriteLine("Done!")
        Next

        If Is64BitOperatingSystem Then
            ' A 64-bit process labels the second pass "32", and a 32-bit process on a 64-bit OS
            ' labels it "64".
            Dim other_bitsstr As String = If(Is64BitProcess, "32", "64")

            For Each progid As String In progids_dotnet_64
                Console.Write(" Unregistering {0} ({1}bit)... ", progid, other_bitsstr)
                If UnregisterNET(progid, True) Then Console.WriteLine("Done!")
            Next
        End If

        'Clean other PROGIDs
        Try
            ' The bridge's current ProgID and GUID come first, then its earlier GUID and ProgID,
            ' then the compatibility object's GUID and ProgID; the last two arguments are Nothing.
            CleanModule.Clean _
                (PROGID_CSIBRIDGE,
                 GUID_CSIBRIDGE,
                 GUID_CSIBRIDGEV1 _
                 , PROGID_CSIBRIDGEV1,
                 GUID_CSIAPIV1 _
                 , PROGID_CSIAPIV1 _
                 , Nothing, Nothing _
                 )
        Catch ex As Exception
            ' Any cleanup exception is reported and swallowed, so the tool still ends normally
            ' after the unregistration passes.
            Console.WriteLine(" Cleaning leftover registrations failed: {0}", ex.Message)
        End Try

    End Sub


End Module
