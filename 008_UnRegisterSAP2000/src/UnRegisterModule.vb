Module UnregisterModule

    'strings used for registry and unregistration
    Private Const GUID_SAP2000V1 As String = "{AADDD124-B054-4C6E-A088-711A06245B57}"
    Private Const GUID_SAP2000 As String = "{6DCF683B-8140-4d11-9BCB-A37E23B3D8AD}"
    Private Const PROGID_SAP2000 As String = "ZENLELIX.SAP2000.API.SapObject"
    Private Const PROGID_SAP2000V1 As String = "SAP2000v1"
    Private Const GUID_CSIAPIV1 As String = "{F896D55D-8BDF-4232-B9AB-4B210897A81D}"
    Private Const PROGID_CSIAPIV1 As String = "ZenleLixAPIv1"

    ''' <summary>
    ''' COM calls made here run in a single-threaded apartment.
    ''' </summary>
    <STAThread>
    Sub Main()

        'The following instructions must be followed in this order
        'to guarantee success in the unregistration of the API.

        'STEP 1. Remove COM entires in the registry.
        Dim comProgIds As New List(Of String)
        Dim netFiles As New List(Of String) From {"SAP2000.exe", "ZenleLixAPIv1.dll", "SAP2000v1.dll"}
        ' Unlike the first list, this one holds only the libraries, so the executable gets no
        ' second-bitness pass.
        Dim netLibraries As New List(Of String) From {"ZenleLixAPIv1.dll", "SAP2000v1.dll"}

        Console.WriteLine()
        Console.WriteLine("*** SAP2000 API Unregistration Tool ***")
        Console.WriteLine()
        'unregister COM objects
        For Each data As String In comProgIds
            Console.Write(" Unregistering {0}... ", data)
            If cUnRegister.UnregisterCOM(data) Then
                Console.WriteLine("Done!")
            End If
        Next
        'unregister CLR objects for v1 
        For Each data As String In netFiles
            Console.Write(" Unregistering {0}... ", data)
            If cUnRegister.UnregisterNET(data, False) Then
                Console.WriteLine("Done!")
            End If
        Next
        'unregister CLR objects for 32 and 64 bit dlls if System indicates we can
        If Environment.Is64BitOperatingSystem Then
            Dim strBit As String
            ' The label names the bitness opposite to this process: a 32-bit process on a 64-bit
            ' system reports 64, and a 64-bit process reports 32.
            If Not Environment.Is64BitProcess Then
                strBit = "64"
            Else
                strBit = "32"
            End If
            For Each data As String In netLibraries
                Console.Write(" Unregistering {0} ({1}bit)... ", data, strBit)
                If cUnRegister.UnregisterNET(data, True) Then
                    Console.WriteLine("Done!")
                End If
            Next
        End If

        'STEP 2. Clean the registry of the version of SAP2000 as we know it
        'starting from a specific version (2.1).
        'This will prevent that SAP2000 may work in a version that is not 
        'registered anymore.
        Try
            ' Any exception from the cleanup is swallowed, so the tool still exits normally after
            ' the unregistration steps.
            CleanModule.Clean(PROGID_SAP2000, GUID_SAP2000, GUID_SAP2000V1, PROGID_SAP2000V1, GUID_CSIAPIV1, PROGID_CSIAPIV1, Nothing, Nothing)
        Catch ex As Exception
            'Can be ignored
        End Try

    End Sub

End Module
