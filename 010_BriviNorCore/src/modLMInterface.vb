' Decides which licensed feature level the program runs at and whether a usable license was found.
' MainLM clears KeyFound and calls SentinelLM, which fills the feature tables. SentinelLM then
' takes a level from the command line, from LMLicense.ProgramLevelName or from a Level.txt file,
' and calls LicenseManagerFix for that one level, or LicenseManager to try every feature. Both
' paths end in LicenseInfo, which sets KeyFound, DisplayOnly and the TypeOfLicense text from
' LMLicense.ErrorNum. Module fields such as ProgramLevel, LicenseVersion, LevelDef,
' LmHostFileName, server and LMLicense carry state between these steps, so InitLMConstants must
' run before any lookup by ProgramLevel.
Imports System.Runtime.InteropServices

Friend Module modLMInterface

#Region "Runtime constants"

    ''' <summary>
    ''' Holds the outcome of the latest license check. ErrorNum codes set in this module are 0
    ''' (none), 4, 10, 11, 20, 60, 80, 90, 100, 110 and 120, and LicenseError turns them into
    ''' messages.
    ''' </summary>
    Public Structure LMLicenseInfo
        Dim ProgramLevelName As String
        Dim ServerName As String
        Dim NumberDaysLeft As Integer       'number of days, program is allowed to run
        ''' <summary>
        ''' Seconds since midnight from DateAndTime.Timer, truncated to Integer; InitQ measures the
        ''' ten-minute recheck interval against it.
        ''' </summary>
        Dim StartTime As Integer            'time of the last license check
        Dim TypeOfLicense As Integer
        Dim ErrorNum As Integer
        Dim LMError As Boolean
        Dim StandaloneLicense As Boolean
        Dim ShowMessage As Boolean

        Dim Locked As Boolean
        Dim locking_crit As Integer
        Dim num_licenses As Integer
        Dim locking_code As String
        Dim Duration As Integer
        Dim Act As String
    End Structure

    ''' <summary>
    ''' Values stored in LMLicenseInfo.TypeOfLicense by GetFeatureInfo; GetTypeOfLicense tests the
    ''' literals 1 and 2, which equal TrialLicense and CommuterLicense.
    ''' </summary>
    Friend Const DemoLicense As Short = 0
    Friend Const TrialLicense As Short = 1
    Friend Const CommuterLicense As Short = 2
    Friend Const NormalLicense As Short = 3

    ''' <summary>
    ''' Status is compared with this value in GetFeatureInfo and UpdateLicense, and Cleanup writes
    ''' it back into Status.
    ''' </summary>
    Private Const LS_SUCCESS As Integer = 1

    ''' <summary>
    ''' Passed as the server argument of GetLicense to ask for a standalone license instead of a
    ''' network one.
    ''' </summary>
    Private Const VLS_STANDALONE As String = "SA"

    Private Const LS_INSUFFICIENTUNITS As UInt32 = 1
    Private Const LS_NOLICENSESAVAILABLE As UInt32 = 1
    Private Const LS_LICENSE_EXPIRED As UInt32 = 1
    Private Const LS_NO_NETWORK As UInt32 = 1
    Private Const LS_NORESOURCES As UInt32 = 1

    Friend Const VLS_LOCK_ETHERNET As Integer = 1
    Friend Const VLS_LOCK_CPU_INFO As Integer = 1
    Friend Const VLS_LOCK_PORTABLE_SERV As Integer = 1
    Friend Const VLS_LOCK_UUID As Integer = 1

    Friend Const VLS_DEMO_MODE As Integer = 1

    Friend Const VLS_NO_EXPIRATION As Integer = 1
    Private Const STANDALONE_MODE As Short = 1

#End Region

    Friend LMLicense As LMLicenseInfo      'License information
    ''' <summary>
    ''' Set True only by LicenseInfo when ErrorNum is 0; MainLM clears it first, and InitQ
    ''' recomputes it from LMHandle after an update.
    ''' </summary>
    Friend KeyFound As Boolean
    ''' <summary>
    ''' Version passed to GetLicense on the fixed-level path. InitLMConstants sets the default,
    ''' GetProgramLevel switches it for levels 13 to 16, ReadLevelFile may replace it with an entry
    ''' of VersionNumbers, and a successful full search copies the matching LicenseVersions entry.
    ''' </summary>
    Friend LicenseVersion As String
    Private LicenseVersionSEF As String
    Private LicenseVersionEF As String
    ''' <summary>
    ''' Display text set by GetTypeOfLicense; distinct from the integer LMLicense.TypeOfLicense it
    ''' is derived from.
    ''' </summary>
    Friend TypeOfLicense As String
    ''' <summary>
    ''' VersionNumbers is declared with this as upper bound, giving indices 0 to 7; ReadLevelFile
    ''' searches only 1 to 7.
    ''' </summary>
    Private Const NumberVersions As Short = 7
    Private Const NUMBER_OF_SERVERS As Short = 10

    Private OS64Flag As Boolean
    Private Obj_RMSDKCore As Object = New Object()

    ''' <summary>
    ''' Version strings that ReadLevelFile accepts from the second field of a Level.txt line.
    ''' </summary>
    Private VersionNumbers(NumberVersions) As String
    Private NumberFeatures As Integer
    ''' <summary>
    ''' FeatureNames, FeatureLevels and LicenseVersions are parallel arrays indexed 1 to
    ''' NumberFeatures, with index 0 left empty. Because FeatureLevels(i) equals i, ProgramLevel
    ''' doubles as an index into FeatureNames.
    ''' </summary>
    Private FeatureNames() As String
    Private FeatureLevels() As Integer
    Private Server_List(NUMBER_OF_SERVERS) As String
    Private LicenseVersions() As String
    Private NumberServers As Integer
    Private LogFileName As String
    Private LevelFileName As String
    Private LmHostFileName As String
    Private MultiProductFlag As Boolean

    Private hlSafeNetdll As Integer
    Private hlRMSdll As Integer
    ''' <summary>
    ''' Fills a SYSTEM_INFO structure passed by reference.
    ''' </summary>
    Friend Declare Sub GetNativeSystemInfo Lib "kernel32" (ByRef lpSystemInfo As SYSTEM_INFO)

    Friend LogFileNumber As Integer
    ''' <summary>
    ''' Last LMHost.ini line tried by DefinedServerFix; LevelErrMsg quotes it when LmHostFileName is
    ''' not empty.
    ''' </summary>
    Private server As String
    ''' <summary>
    ''' Nonzero while a license handle is held. LicenseInfo reads feature data only when it is
    ''' nonzero, ReleaseLicense resets it to 0, and LicenseError builds a message only when it is 0.
    ''' </summary>
    Friend LMHandle As Integer
    Friend FeatureName As String
    Private FeatureVersion As String
    Private Units As UInt32
    Private Publisher As String
    Private LS_DEFAULT_UNITS As Integer
    Private VLS_OFF As Integer
    Private VLS_ON As Integer
    ''' <summary>
    ''' Records where the requested level came from: "arg", "ini", "file", "update" or empty.
    ''' LevelErrMsg picks its wording from it and stays silent for "update" and empty.
    ''' </summary>
    Private LevelDef As String
    Private Status As UInt32
    ''' <summary>
    ''' Used as an index into FeatureNames, so it must be 0 to 16 whenever LicenseManagerFix or
    ''' LevelErrMsg runs.
    ''' </summary>
    Friend ProgramLevel As Integer          'feature level found (0: none)
    Friend Structure LicenseeInfo
        Dim CustomerID As String
    End Structure
    Friend Licensee As LicenseeInfo
    ''' <summary>
    ''' Both are set by LicenseInfo: DisplayOnly follows a failed check, and MsgRelayed is set True
    ''' when the failure path is taken.
    ''' </summary>
    Friend DisplayOnly As Boolean
    Friend MsgRelayed As Boolean
    Private VendorAns As Double             'encoded vendor information a licence must carry
    ''' <summary>
    ''' Second accepted checksum for vendor information, tested alongside VendorAns in
    ''' GetFeatureInfo.
    ''' </summary>
    Private MP As Double

    '****************************************************************************************
    ' This function searches the servers listed in the LMHost.ini file for a license
    ' of any feature.
    '****************************************************************************************
    Private Function DefinedServer() As Boolean
        ' Returns True when some server listed in LMHost.ini yields a license for any feature, or
        ' when error 4 ends the search; otherwise it returns False.
        DefinedServer = False

        ' Any error before the file is opened lands at lblEnd and returns False with no message.
        On Error GoTo lblEnd

        LmHostFileName = ""   'LMHost.ini file name
        ' The copy under the local application data folder wins over one beside the executable.
        ' ExecutableFilePath is joined without a separator, so it must already end with one.
        If My.Computer.FileSystem.FileExists(AppInfo.LocalApplicationDataPath & "\LMHost.ini") Then
            LmHostFileName = AppInfo.LocalApplicationDataPath & "\LMHost.ini"
        ElseIf My.Computer.FileSystem.FileExists(ZENLELIX.ZenvoTia.xApplication.ExecutableFilePath & "LMHost.ini") Then
            LmHostFileName = (ZENLELIX.ZenvoTia.xApplication.ExecutableFilePath & "LMHost.ini")
        End If

        'reads server names from LMHost.ini file if it exists
        If LmHostFileName <> "" Then
            Dim f As Integer
            Dim CurrentFileReader As String
            f = FreeFile()
            FileOpen(f, LmHostFileName, OpenMode.Input)
            ' From here on, read errors jump to lblFileReader, which reports the file and closes
            ' it.
            On Error GoTo lblFileReader
            Do
                ' Each non-blank trimmed line is taken as a server name.
                CurrentFileReader = Trim(LineInput(f))
                If CurrentFileReader <> "" Then
                    Dim i As Integer
                    ' For each server every feature is tried in index order, so the first server
                    ' listed wins, and within that server the lowest index wins.
                    For i = 1 To NumberFeatures
                        If GetLicense(FeatureNames(i), LicenseVersions(i), CurrentFileReader) Then
                            ProgramLevel = FeatureLevels(i)
                            LicenseVersion = LicenseVersions(i)
                            GoTo GLEnd
                        ElseIf LMLicense.ErrorNum = 4 Then
                            GoTo GLEnd
                        End If
                    Next
                End If
            Loop Until EOF(f)
            ' The file ran out without a match, so the function returns False.
            FileClose(f)
            Exit Function
GLEnd:
            DefinedServer = True
            FileClose(f)
            Exit Function

lblFileReader:
            MsgBox("Unable to read " & LmHostFileName & ".")
            FileClose(f)
        End If

lblEnd:
    End Function

    ''' <summary>
    ''' Order matters here. InitLMConstants resets ProgramLevel and LicenseVersion, so it must run
    ''' before GetLevelFromCommandLine, which may set them.
    ''' </summary>
    Friend Sub SentinelLM()
        'Initialize constants
        InitLMConstants()

        Publisher = "Example Software Company"
        Units = 1

        'Specify Default License if no license is specified
        LevelDef = ""

        'special for 64-bit OS to get proper OS description
        OS64Flag = True

        ' Only sets LogFileName; the log file itself is opened per message by WriteErrorLog.
        OpenSentinelLMLogFile()

        'Parse string from command line to find program level
        GetLevelFromCommandLine()

        'Remove leading and trailing blanks from program level name.
        With LMLicense
            ' Starting point for the ten-minute interval that InitQ checks.
            .StartTime = CInt(DateAndTime.Timer)
            .LMError = False
            .ErrorNum = 0
            ' Upper-cased so that "any" and "ANY" are treated alike in the test below.
            .ProgramLevelName = Trim(.ProgramLevelName).ToUpper

            ' Priority order: a level from the command line, then ProgramLevelName unless it is
            ' empty or ANY, then Level.txt in the application data folder, then Level.txt beside
            ' the executable, then the full search.
            If ProgramLevel <> 0 Then
                'check for command line specified level (highest priority)
                LevelDef = "arg"

                LicenseManagerFix()
            ElseIf .ProgramLevelName <> "" And .ProgramLevelName <> "ANY" Then
                ' An unrecognized name has already shown a message inside GetProgramLevel and
                ' falls back to the full search.
                If GetProgramLevel(.ProgramLevelName) Then
                    LevelDef = "ini"

                    LicenseManagerFix()
                Else
                    LicenseManager()
                End If
            Else
                ' ReadLevelFile returns True only when a listed level ends with ErrorNum 0;
                ' otherwise the next source is tried.
                If Not ReadLevelFile(AppInfo.LocalApplicationDataPath & "\Level.txt") Then
                    If Not ReadLevelFile(ZENLELIX.ZenvoTia.xApplication.ExecutableFilePath & "Level.txt") Then
                        LicenseManager()
                    End If
                End If
            End If
        End With

        MultiProductFlag = False

        ' Runs after the license lookup, so the lookup used the original level. Levels 13 and 15
        ' become 1 and levels 14 and 16 become 3, flagged as multi-product. For example,
        ' PROFESSIONALEF gives level 16, which becomes 3 with MultiProductFlag True.
        Select Case ProgramLevel
            Case 15, 13
                ProgramLevel = 1
                MultiProductFlag = True
            Case 16, 14
                ProgramLevel = 3
                MultiProductFlag = True
            Case Else
        End Select

    End Sub '  SentinelLM()

    Friend Sub MainLM()
        KeyFound = False        'assume no key found

        SentinelLM()            ' if possible, set KeyFound true

    End Sub

    ''' <summary>
    ''' ReDim sizes each table to indices 0 to 16, and it also resets ProgramLevel and LMHandle to
    ''' 0.
    ''' </summary>
    Private Sub InitLMConstants()
        LS_DEFAULT_UNITS = -1
        LMHandle = 0
        ProgramLevel = 0

        NumberFeatures = 16
        ReDim FeatureNames(NumberFeatures)
        ReDim FeatureLevels(NumberFeatures)
        ReDim LicenseVersions(NumberFeatures)

        FeatureNames(1) = "EtabUL"
        FeatureNames(2) = "EtabNL"
        FeatureNames(3) = "EtabPL"
        FeatureNames(4) = "EtabULC"
        FeatureNames(5) = "EtabNLC"
        FeatureNames(6) = "EtabPLC"

        FeatureNames(7) = "EtabULI"
        FeatureNames(8) = "EtabNLI"
        FeatureNames(9) = "EtabPLI"

        FeatureNames(10) = "EtabPLCD"
        FeatureNames(11) = "EtabPLCC"
        FeatureNames(12) = "EtabPLCS"

        FeatureNames(13) = "EntSEF"
        FeatureNames(14) = "ProSEF"
        FeatureNames(15) = "EntEF"
        FeatureNames(16) = "ProEF"

        FeatureLevels(1) = 1
        FeatureLevels(2) = 2
        FeatureLevels(3) = 3
        FeatureLevels(4) = 4
        FeatureLevels(5) = 5
        FeatureLevels(6) = 6

        FeatureLevels(7) = 7
        FeatureLevels(8) = 8
        FeatureLevels(9) = 9

        FeatureLevels(10) = 10
        FeatureLevels(11) = 11
        FeatureLevels(12) = 12

        FeatureLevels(13) = 13
        FeatureLevels(14) = 14
        FeatureLevels(15) = 15
        FeatureLevels(16) = 16

        ' Default version for levels 1 to 12; levels 13 to 16 carry their own version strings.
        LicenseVersion = "2016"
        LicenseVersionSEF = "1"
        LicenseVersionEF = "1"

        LicenseVersions(1) = LicenseVersion
        LicenseVersions(2) = LicenseVersion
        LicenseVersions(3) = LicenseVersion
        LicenseVersions(4) = LicenseVersion
        LicenseVersions(5) = LicenseVersion
        LicenseVersions(6) = LicenseVersion

        LicenseVersions(7) = LicenseVersion
        LicenseVersions(8) = LicenseVersion
        LicenseVersions(9) = LicenseVersion

        LicenseVersions(10) = LicenseVersion
        LicenseVersions(11) = LicenseVersion
        LicenseVersions(12) = LicenseVersion

        LicenseVersions(13) = LicenseVersionSEF
        LicenseVersions(14) = LicenseVersionSEF
        LicenseVersions(15) = LicenseVersionEF
        LicenseVersions(16) = LicenseVersionEF

        ' Any other version string in Level.txt leaves LicenseVersion unchanged.
        VersionNumbers(1) = "2016"
        VersionNumbers(2) = "2017"
        VersionNumbers(3) = "2018"
        VersionNumbers(4) = "2019"

        VersionNumbers(5) = "17"
        VersionNumbers(6) = "18"
        VersionNumbers(7) = "19"
    End Sub

    ''' <summary>
    ''' Server is VLS_STANDALONE for a standalone license, an empty string for a general network
    ''' search, or a server name. The function copies the arguments into new strings, reserves a
    ''' 256-character error buffer, then returns False, leaving LMHandle and LMLicense.ErrorNum as
    ''' they were. Callers treat True as found, and on False they check for ErrorNum 4.
    ''' </summary>
    Private Function GetLicense(ByRef Feature As String,
                                ByRef Version As String,
                                ByRef server As String) As Boolean

        Dim szFeature As String = New System.Text.StringBuilder(Feature).ToString
        Dim szVersion As String = New System.Text.StringBuilder(Version).ToString
        Dim szServer As String = New System.Text.StringBuilder(server).ToString

        Dim ErrString As New System.Text.StringBuilder("", 256)

        GetLicense = False
    End Function

    '****************************************************************************************
    ' This subroutine is the license manager used when no program level is specified.
    '  It tries every feature, first as a standalone license, then on the servers
    '  listed in LMHost.ini, then by a general search for a network license.
    '****************************************************************************************
    Private Sub LicenseManager()

        ' Cleared so that a stale error 4 cannot stop this search early.
        LMLicense.ErrorNum = 0
        Dim i As Integer        ' to counter the loop
        ' First pass: a standalone license for each feature in index order.
        For i = 1 To (NumberFeatures)
            If GetLicense(FeatureNames(i), LicenseVersions(i), VLS_STANDALONE) Then
                ProgramLevel = FeatureLevels(i)
                LicenseVersion = LicenseVersions(i)
                GoTo CheckLicense
            End If
        Next i

        ' Run between passes to reset Status.
        Cleanup()

        ' AndAlso makes DefinedServer run first. The general broadcast runs only when no listed
        ' server succeeded and error 4 was not reported.
        If Not DefinedServer() AndAlso LMLicense.ErrorNum <> 4 Then
            Cleanup()
            For i = 1 To NumberFeatures
                ' An empty server name asks for a general network search.
                If GetLicense(FeatureNames(i), LicenseVersions(i), "") Then
                    ProgramLevel = FeatureLevels(i)
                    LicenseVersion = LicenseVersions(i)
                    GoTo CheckLicense
                ElseIf LMLicense.ErrorNum = 4 Then
                    GoTo CheckLicense
                End If
            Next i
            ' LicenseError reports 10 as a failed standalone and network search.
            LMLicense.ErrorNum = 10       'No License
        End If

' Every path arrives here; with a nonzero ErrorNum, LicenseInfo clears KeyFound and releases the
' handle.
CheckLicense:
        LicenseInfo()

    End Sub
    ''' <summary>
    ''' Called only from LicenseInfo while LMHandle is nonzero. It classifies the license, checks
    ''' vendor information, expiry and locking, sets ErrorNum for any failure, then runs
    ''' LicenseCheck with the license lifetime in days.
    ''' </summary>
    Private Sub GetFeatureInfo()

        Dim date_expiration As UInt32
        Dim lic_info As New VLSFeatureInfo
        Dim vm_info As New VLSVMInfo
        ' Each structure records its own marshalled size in structSz.
        vm_info.structSz = Marshal.SizeOf(vm_info)
        Dim issuedate As Integer
        With LMLicense
            ' Reset first so that values from an earlier check do not carry over.
            .NumberDaysLeft = 0
            .Duration = 0
            .Locked = False

            lic_info.structSz = Marshal.SizeOf(lic_info)

            Try
                Status = LS_SUCCESS
                If Status = LS_SUCCESS Then
                    If lic_info.is_standalone = 1 Then .StandaloneLicense = True
                    ' lic_type 1 means trial. Otherwise, a standalone license with isCommuter 2 is
                    ' a commuter license, and anything else is normal.
                    If lic_info.lic_type = 1 Then   'Type of License
                        .TypeOfLicense = TrialLicense
                        Licensee.CustomerID = "Trial"
                    Else
                        If .StandaloneLicense And lic_info.isCommuter = 2 Then
                            .TypeOfLicense = CommuterLicense
                        Else
                            .TypeOfLicense = NormalLicense
                        End If

                    End If

                    ' A trial sets error 80, which LicenseInfo treats as failure, so a trial
                    ' license never sets KeyFound.
                    If .TypeOfLicense = 1 Then  'Trial and Demo
                        'Trial
                        .ErrorNum = 80
                    Else
                        Licensee.CustomerID = lic_info.plain_vendor_info
                        ' Enc sums character codes, and the license is accepted when the sum
                        ' equals VendorAns or MP. For example, "AB" gives 65 + 66 = 131.
                        If Enc(lic_info.vendor_info) <> VendorAns And
                        Enc(lic_info.vendor_info) <> MP Then
                            .ErrorNum = 60
                        ElseIf lic_info.death_day = 1 Then
                            'Expired Standalone
                            .ErrorNum = 90
                        Else
                            ' Dividing seconds by 86400 with / yields a Double, and assigning it
                            ' to an Integer rounds it: 129600 seconds gives 1.5 days, which is
                            ' stored as 2.
                            .NumberDaysLeft = date_expiration / (60 * 60 * 24)
                            ' Lifetime in days between birth_day and death_day; for example,
                            ' 31536000 seconds gives 365. It is passed to LicenseCheck.
                            issuedate = (lic_info.death_day - lic_info.birth_day) / (60 * 60 * 24)

                            If lic_info.is_node_locked = 1 Then
                                .Locked = False
                            Else
                                .Locked = True
                            End If
                            If .Locked Then
                                ' Locked
                                If .StandaloneLicense Then
                                    ' Client lock info has the form criterion-code. "4-ABC" gives
                                    ' locking_crit 4 and locking_code "ABC". Without a "-", Mid
                                    ' gets length -1 and throws, and the Catch below sets LMError.
                                    If Asc(Mid$(lic_info.cl_lock_info, 1, 1)) <> 0 Then
                                        .locking_code = Trim(Mid(lic_info.cl_lock_info, InStr(1, lic_info.cl_lock_info, "-") + 1))
                                        .locking_crit = Mid(lic_info.cl_lock_info, 1, InStr(1, lic_info.cl_lock_info, "-") - 1)
                                    End If
                                Else
                                    ' Server lock info is cut at the first "$" and then split at
                                    ' "-". "2-XYZ$..." gives locking_code "XYZ" and locking_crit
                                    ' 2.
                                    .locking_code = Trim(Mid(lic_info.server_locking_info, 1, InStr(1, lic_info.server_locking_info, "$") - 1))
                                    .locking_crit = Mid(.locking_code, 1, InStr(1, .locking_code, "-") - 1)
                                    .locking_code = Mid(.locking_code, InStr(1, .locking_code, "-") + 1)
                                    .num_licenses = lic_info.num_licenses

                                    ' More than 1000 licenses on a server lock sets error 110.
                                    If .num_licenses > 1000 Then
                                        ' Nodecount error
                                        .ErrorNum = 110
                                    End If

                                End If
                                ' Hex of 1, 2 or 3 is the same digit, so CInt gives 1, 2 or 3
                                ' back. A locked, non-commuter license must therefore use
                                ' criterion 1, 2 or 3, or it gets error 100.
                                If .TypeOfLicense <> CommuterLicense AndAlso
                                .locking_crit <> CInt(Hex(2)) AndAlso
                                .locking_crit <> CInt(Hex(3)) AndAlso
                                .locking_crit <> CInt(Hex(1)) Then
                                    ' Lock error
                                    .ErrorNum = 100
                                End If
                            End If
                        End If
                    End If

                Else
                    .LMError = True
                    .ErrorNum = Status
                End If


                ' Runs even after an error was set above; LicenseCheck itself returns at once
                ' unless the license is standalone and not commuter.
                LicenseCheck(issuedate)

            Catch ex As Exception
                ' An exception, such as a missing lservrc file or a non-numeric criterion, sets
                ' LMError and leaves ErrorNum unchanged; LicenseError then puts "SentinelLM" into
                ' its message.
                .LMError = True
            End Try

        End With

    End Sub

    ''' <summary>
    ''' Returns False whatever line it is given; LicenseCheck examines only the lines for which it
    ''' returns True.
    ''' </summary>
    Private Function IncludeFV(CurrentFileReader As String) As Boolean
        IncludeFV = False
    End Function

    ''' <summary>
    ''' Applies only to standalone, non-commuter licenses. It reads lservrc beside the executable,
    ''' takes the activation text after an "##AID" marker, and checks key lines that carry the
    ''' quoted version.
    ''' </summary>
    Private Function LicenseCheck(days As Integer) As Boolean

        If Not (LMLicense.StandaloneLicense AndAlso
            LMLicense.TypeOfLicense <> CommuterLicense) Then Exit Function

        Dim Text As String
        ' ReadAllText throws if the file is missing; the Try in GetFeatureInfo catches it.
        Text = My.Computer.FileSystem.ReadAllText(ZENLELIX.ZenvoTia.xApplication.ExecutableFilePath & "lservrc")

        Dim i As Integer
        i = InStr(Text, "##AID")

        If i = 0 Then
            ' Duration is stored only when the file has no marker.
            LMLicense.Duration = days
            LMLicense.Act = ""
        Else
            Try
                ' The marker takes 5 characters and one separator follows, so Act begins 6
                ' characters after the marker start. With the marker at 10, Act is characters 16
                ' to 51.
                LMLicense.Act = Mid(Text, i + 6, 36)
            Catch ex As Exception
            End Try
        End If

        Dim modifyDate As String
        modifyDate = System.IO.File.GetLastWriteTime(ZENLELIX.ZenvoTia.xApplication.ExecutableFilePath & "lservrc").Year.ToString

        Dim Lines() As String
        Dim i2 As Integer
        Dim s As String
        Dim Key As String
        Dim Act As String

        ' Splitting on CR and LF separately leaves an empty entry between the two characters of
        ' each CRLF; Trim turns such entries into empty strings.
        Lines = BreakText(Text)
        For i1 As Integer = 0 To UBound(Lines)
            s = Trim(Lines(i1))

            If IncludeFV(s) Then
                ' Key is the text before the character that precedes the opening quote. For s =
                ' ABC "2016", i2 is 4 and Key is "ABC".
                If s.Contains("""" & LicenseVersion & """") Then
                    i2 = s.IndexOf("""" & LicenseVersion & """")
                    If i2 > 0 Then
                        Key = Left(s, i2 - 1)
                        Act = "180A11A6-E18A-49D7-95F3-50829DB9FF24"
                        ' The last 10 characters of the line must equal the last 10 of Act, or
                        ' error 120 is set.
                        Dim m As String = Right(s, 10)
                        '
                        ' Verify key.
                        '
                        If Right(Act, 10) <> m Then
                            ' Bad Key
                            LMLicense.ErrorNum = 120
                        Else
                            ' Check act
                            If LMLicense.Act <> "" Then
                                ' The Boolean result of ActCheck is not used.
                                ActCheck()
                            End If
                        End If
                    End If
                End If
            End If
        Next

    End Function

    Private Function BreakText(ByVal InText As String) As String()
        ' CR and LF are separate delimiters, so "a" CRLF "b" yields "a", an empty string and "b".
        Return InText.Split(New Char() {ControlChars.Cr, ControlChars.Lf})
    End Function

    ''' <summary>
    ''' Sums the character codes of s, so order does not matter: "AB" and "BA" both give 131, and an
    ''' empty string gives 0.
    ''' </summary>
    Private Function Enc(s As String) As Double
        Dim t As Double
        Dim i As Integer

        Enc = 0
        t = 0

        For i = 1 To Len(s)
            t = t + Asc(Mid$(s, i, 1))
        Next

        Enc = t

    End Function

    '****************************************************************************************
    ' This subroutine gets the license information when a license handle is defined.
    ' It sets the global variable KeyFound when no license error was found.
    '****************************************************************************************
    Friend Sub LicenseInfo()

        ' Feature details are read only while a handle is held.
        If LMHandle <> 0 Then
            'LMHandle is defined when valid LM key is found.
            'Sentinel LM - get license information

            GetFeatureInfo()
        End If

        ' Only ErrorNum 0 counts as success. Any other value, including 4, clears KeyFound,
        ' releases the handle and sets MsgRelayed.
        If LMLicense.ErrorNum = 0 Then
            'No license errors
            KeyFound = True
            DisplayOnly = False
            GetTypeOfLicense()
        Else
            KeyFound = False
            DisplayOnly = True
            ' Leaves LMHandle at 0, which LicenseError requires before it builds a message.
            ReleaseLicense()

            MsgRelayed = True
            Exit Sub
        End If
    End Sub

    '****************************************************************************************
    ' This function shows the license error message.
    ' Function = True if there is an error
    '****************************************************************************************
    Friend Function LicenseError() As Boolean
        ' While LMHandle is 0, every ErrorNum, including 0, produces a message box and a True
        ' result. With a nonzero handle it returns False without looking at ErrorNum.
        Dim ErrorString As String = ""
        Dim Es As String = ""
        If LMLicense.LMError Then
            Es = "SentinelLM "
        End If
        If LMHandle = 0 Then
            Select Case LMLicense.ErrorNum

                Case 0

                    ErrorString = "Licensing Error!" & vbCrLf & Es & "Unable to get License!"

                Case 4

                    ErrorString = "Unable to find a license.  Please check that you have a valid " & vbCrLf &
                        "Standalone license or that a valid Network license is available." & vbCrLf &
                        "To help find a network license add LMHost.ini file with server name" & vbCrLf &
                        "to application folder or set system environment variable " & vbCrLf &
                        "to server name."

                Case 10

                    ErrorString = "Standalone license not found and general broadcast for a Network license failed."

                Case 11

                    'Error on specific feature defined in Level. txt file
                    ErrorString = FeatureNames(ProgramLevel) & LicenseVersion & " License defined in Level.txt file is not found" & vbCrLf
                    ErrorString = ErrorString & "Error # " & LMLicense.ErrorNum
                Case 20

                    ErrorString = "License Update Failed!" & vbCrLf & Es & "Error # " & LMLicense.ErrorNum & vbCrLf & "Program will terminate."
                Case 70
                    ErrorString = "This License is not supported on a virtual machine.  Please contact license@vendor.example for a virtual machine License."
                Case 110,
                    130
                    ErrorString = "License Error!" & vbCrLf & Es & "Error # " & LMLicense.ErrorNum & vbCrLf &
                        "Program will terminate." & vbCrLf & "Please contact license@vendor.example"
                Case Else
                    ErrorString = "License Not Recognized!" & vbCrLf & Es & "Error # " & LMLicense.ErrorNum & vbCrLf & "Program will terminate."

            End Select
        End If

        If ErrorString = "" Then
            LicenseError = False
        Else
            LicenseError = True
            MsgBox(ErrorString, MsgBoxStyle.Exclamation)
        End If
    End Function

    ''' <summary>
    ''' Drops the reference to Obj_RMSDKCore and forces a garbage collection and pending finalizers.
    ''' LMHandle ends at 0 whether or not a handle was held.
    ''' </summary>
    Friend Sub ReleaseLicense()

        If LMHandle <> 0 Then
            Try
                Obj_RMSDKCore = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Catch ex As Exception

            End Try
        End If
        LMHandle = 0

    End Sub

    '****************************************************************************************
    ' This subroutine will update license information, set error to 20
    '****************************************************************************************
    Friend Sub UpdateLicense()

        ' Restarting the clock first makes InitQ wait another ten minutes, even if this recheck
        ' fails.
        LMLicense.StartTime = CInt(DateAndTime.Timer)
        Try
            Status = LS_SUCCESS
            ' When Status equals LS_SUCCESS the sub returns here, leaving KeyFound and LMHandle
            ' unchanged; the steps below run only otherwise.
            If Status = LS_SUCCESS Then Exit Sub
        Catch ex As Exception

        End Try

        ' With LevelDef "update", LevelErrMsg shows no box during the recheck.
        LevelDef = "update"

        LicenseManagerFix()

        If LMLicense.ErrorNum <> 0 Then
            KeyFound = False
            LMHandle = 0

            ' Any failure is reported as 20, which LicenseError shows as a failed license update.
            LMLicense.ErrorNum = 20 'Update Error
        End If
    End Sub

    '****************************************************************************************
    ' This function checks if the license keeps current within every 10 minutes
    '****************************************************************************************
    Friend Sub InitQ()
        ' Timer counts seconds since midnight. With StartTime 1000 and Timer at 1600, the
        ' difference is 600, which reaches the 600-second threshold, so an update runs.
        If CInt(DateAndTime.Timer) - LMLicense.StartTime >= ((60) * 10) Then
            UpdateLicense()
            ' KeyFound follows whether a handle is still held after the update.
            KeyFound = (LMHandle <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Each line holds a level name, optionally followed by a space and a version. Reading stops at
    ''' the first blank line or the first line whose level yields ErrorNum 0. An unrecognized level
    ''' abandons the whole file with a message. It returns True only on success.
    ''' </summary>
    Private Function ReadLevelFile(ByRef filename As String) As Boolean
        ReadLevelFile = False

        ' LevelDef is set even when the file does not exist.
        LevelDef = "file"

        On Error GoTo ULEnd4

        LevelFileName = filename    'Level.txt file name

        Dim i As Integer
        i = FreeFile()

        If System.IO.File.Exists(LevelFileName) Then

            FileOpen(i, LevelFileName, OpenMode.Input)

            On Error GoTo lblFileReader

            While Not EOF(i)
                Dim CurrentFileReader As String
                Dim Level As String

                CurrentFileReader = Trim(LineInput(i))
                If CurrentFileReader = "" Then Exit While

                Dim Version As String = ""
                Level = ""
                Dim k As Integer
                ' For "PlusC 2018", k is 6, so Level becomes "PLUSC" and Version "2018", which
                ' gives ProgramLevel 6 and LicenseVersion "2018".
                k = InStr(1, CurrentFileReader, " ")
                If k > 0 Then
                    Level = Trim(UCASEX(Mid(CurrentFileReader, 1, k - 1)))
                    Version = Trim(Mid(CurrentFileReader, k))
                Else
                    Level = Trim(UCASEX(CurrentFileReader))
                End If

                If Not GetProgramLevel(Level) Then
                    MsgBox("Level specified in " &
                            LevelFileName & " file is not valid." & vbCrLf &
                            "Level.txt file will be ignored." & vbCrLf)

                    FileClose(i)
                    Exit Function
                End If
                ' Only versions listed in VersionNumbers are accepted. A change made here stays in
                ' effect for later lines of the file.
                If Version <> "" And LicenseVersion <> "" Then
                    Dim j As Integer
                    For j = 1 To NumberVersions
                        If Version = VersionNumbers(j) Then
                            LicenseVersion = Version
                            Exit For
                        End If
                    Next
                End If

                ' LicenseManagerFix sets ErrorNum and, on success, calls LicenseInfo, which sets
                ' KeyFound.
                LicenseManagerFix()
                If LMLicense.ErrorNum = 0 Then
                    'valid level is found
                    ReadLevelFile = True
                    Exit While
                End If

            End While
            FileClose(i)
            Exit Function

lblFileReader:
            MsgBox("Unable to read " & LevelFileName & ".")
            FileClose(i)
        End If

ULEnd4:

    End Function

    '****************************************************************************************
    ' This subroutine is the Sentinel LM routine to check license and to provide 
    ' licensee information. Level is specified by LevelFile
    '****************************************************************************************
    Private Sub LicenseManagerFix()

        ' Looks for the feature of the current ProgramLevel in order: standalone first, then the
        ' LMHost.ini servers, then a general network search. ProgramLevel must be 1 to 16 because
        ' it indexes FeatureNames.
        Dim ErrString As New System.Text.StringBuilder

        If Not GetLicense(FeatureNames(ProgramLevel), LicenseVersion, VLS_STANDALONE) Then

            ' Resets Status before the server passes, as in LicenseManager.
            Cleanup()

            If Not DefinedServerFix() AndAlso LMLicense.ErrorNum <> 4 Then
                Cleanup()
                If Not GetLicense(FeatureNames(ProgramLevel), LicenseVersion, "") Then
                    ' Error specific to given feature level

                    LmHostFileName = ""   'LMHost.ini file name

                    LevelErrMsg()

                    If LMLicense.ErrorNum <> 4 Then
                        ' Exits before LicenseInfo, so KeyFound and LMHandle keep their earlier
                        ' values; callers read ErrorNum 11.
                        LMLicense.ErrorNum = 11   'Error
                        LMLicense.ErrorNum = 11   'Error
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Reaching this point means a license was found or error 4 was reported. Error 4 is kept
        ' so LicenseInfo treats it as a failure.
        If LMLicense.ErrorNum <> 4 Then LMLicense.ErrorNum = 0    'No Error

        LicenseInfo()

    End Sub

    ''' <summary>
    ''' Same search as DefinedServer, but only for the feature of ProgramLevel at LicenseVersion.
    ''' Each failing server shows LevelErrMsg, and the module field server keeps the last name
    ''' tried.
    ''' </summary>
    Private Function DefinedServerFix() As Boolean
        'modified from defined server

        DefinedServerFix = False

        On Error GoTo lblEnd

        LmHostFileName = ""   'LMHost.ini file name
        If My.Computer.FileSystem.FileExists(AppInfo.LocalApplicationDataPath & "\LMHost.ini") Then
            LmHostFileName = AppInfo.LocalApplicationDataPath & "\LMHost.ini"
        ElseIf My.Computer.FileSystem.FileExists(ZENLELIX.ZenvoTia.xApplication.ExecutableFilePath & "LMHost.ini") Then
            LmHostFileName = ZENLELIX.ZenvoTia.xApplication.ExecutableFilePath & "LMHost.ini"
        End If

        'reads server names from LMHost.ini file if it exists
        If LmHostFileName <> "" Then
            Dim f As Integer
            f = FreeFile()

            FileOpen(f, LmHostFileName, OpenMode.Input)

            On Error GoTo lblFileReader

            Do
                server = Trim(LineInput(f))
                If server <> "" Then
                    ' Success or error 4 both end the loop with True.
                    If GetLicense(FeatureNames(ProgramLevel), LicenseVersion, server) Then
                        GoTo GLEnd
                    ElseIf LMLicense.ErrorNum = 4 Then
                        GoTo GLEnd
                    Else
                        LevelErrMsg()

                    End If
                End If
            Loop Until EOF(f)
            FileClose(f)
            Exit Function
GLEnd:

            DefinedServerFix = True
            FileClose(f)
            Exit Function

lblFileReader:
            MsgBox("Unable to read " & LmHostFileName & ".")
            FileClose(f)
        End If

lblEnd:
    End Function

    Public Function GetS() As String
        Dim Key As String = ""

        Return Key

    End Function

    ''' <summary>
    ''' The name is upper-cased and trimmed by UCASEX, then stripped of every space by Squeeze, so
    ''' "Plus C Steel" matches PLUSCSTEEL and gives level 12. ProgramLevel is cleared first, so an
    ''' unknown name leaves it 0, shows a message and returns False.
    ''' </summary>
    Private Function GetProgramLevel(level As String) As Boolean
        ProgramLevel = 0
        Dim PlainLevel As String = Squeeze(UCASEX(level))
        Select Case PlainLevel
            Case "ULTIMATE"
                ProgramLevel = 1
            Case "NONLINEAR"
                ProgramLevel = 2
            Case "PLUS"
                ProgramLevel = 3
            Case "ULTIMATEC"
                ProgramLevel = 4
            Case "NONLINEARC"
                ProgramLevel = 5
            Case "PLUSC"
                ProgramLevel = 6

            Case "ULTIMATEI"
                ProgramLevel = 7
            Case "NONLINEARI"
                ProgramLevel = 8
            Case "PLUSI"
                ProgramLevel = 9

            Case "PLUSCDESIGN"
                ProgramLevel = 10
            Case "PLUSCCONCRETE"
                ProgramLevel = 11
            Case "PLUSCSTEEL"
                ProgramLevel = 12

            ' The SEF and EF levels also switch LicenseVersion to their own version strings.
            Case "ENTERPRISESEF"
                ProgramLevel = 13
                LicenseVersion = LicenseVersionSEF
            Case "PROFESSIONALSEF"
                ProgramLevel = 14
                LicenseVersion = LicenseVersionSEF

            Case "ENTERPRISEEF"
                ProgramLevel = 15
                LicenseVersion = LicenseVersionEF
            Case "PROFESSIONALEF"
                ProgramLevel = 16
                LicenseVersion = LicenseVersionEF
        End Select

        If ProgramLevel <> 0 Then
            GetProgramLevel = True
        Else
            MsgBox("'" & level &
                "' is not a recognized Program Level and will be ignored.")
            GetProgramLevel = False
        End If
    End Function
    ''' <summary>
    ''' In VB, comparing Nothing with "" gives True, so the first test already catches Nothing. The
    ''' invariant culture keeps the result the same whatever the user's locale.
    ''' </summary>
    Friend Function UCASEX(ByVal name As String, Optional ByVal trimString As Boolean = True) As String
        If name = "" Then
            UCASEX = ""
        ElseIf name Is Nothing Then
            UCASEX = ""
        Else
            If trimString Then
                UCASEX = Trim(name).ToUpper(System.Globalization.CultureInfo.InvariantCulture)
            Else
                UCASEX = name.ToUpper(System.Globalization.CultureInfo.InvariantCulture)
            End If
        End If
    End Function

    '****************************************************************************************
    ' This routine sets the SentinelLM log file name
    '****************************************************************************************
    Private Sub OpenSentinelLMLogFile()
        ' Per-user log path, used each time WriteErrorLog appends to the file.
        LogFileName = AppInfo.LocalApplicationDataPath & "\ZENLELIX_SentinelLM.log"

    End Sub
    '****************************************************************************************
    ' This routine appends an error message to the log file.
    '****************************************************************************************
    Private Sub WriteErrorLog(message As String, api As String, Feature As String, version As String, server As String)

        ' Any error jumps to the label, which still closes the file number.
        On Error GoTo ex

        LogFileNumber = FreeFile()

        FileOpen(LogFileNumber, LogFileName, OpenMode.Append)
        Dim mytype = "Network"
        If LCase(server) = VLS_STANDALONE Then mytype = "Standalone"

        ' Writes one header line of date, time, API, feature, version and license type, then the
        ' message indented by six spaces and followed by a blank line.
        PrintLine(LogFileNumber, Today & " " _
                & TimeOfDay & " " _
                & api & " " _
                & Feature & " " _
                & version & " " _
                & mytype)

        PrintLine(LogFileNumber, "      " & message & vbCrLf)
ex:
        FileClose(LogFileNumber)

    End Sub

    '****************************************************************************************
    ' This subroutine parses the string from the command line for available program level.
    '****************************************************************************************
    Private Sub GetLevelFromCommandLine()
        Dim i As Integer
        Dim j As Integer

        Const LevelCharacter = "/L"

        Dim ProgramLevelFromCommand As String    'Program level string from command line
        ' Right with the full length returns the whole command line, so this is just the trimmed
        ' command line.
        ProgramLevelFromCommand = Trim(Right(Command(), Len(Command())))
        If ProgramLevelFromCommand = "" Then Exit Sub

        i = 0
        ' Accepts either "/L" or "/l", trying the upper-case form first.
        i = InStr(1, ProgramLevelFromCommand, LevelCharacter)
        If i = 0 Then
            i = InStr(1, ProgramLevelFromCommand, "/l")
        End If
        If i > 0 Then

            ' The level text runs to the next "/" or to the end. For "/LPlus /X", i is 1 and j
            ' becomes 6, so Mid takes 4 characters from position 3 and gets "Plus".
            j = InStr(i + 2, ProgramLevelFromCommand, "/")
            If j = 0 Then
                j = Len(ProgramLevelFromCommand)
            Else
                j = j - 1
            End If

            ' The result is ignored; an unknown level has already shown a message and leaves
            ' ProgramLevel 0.
            GetProgramLevel(Mid(ProgramLevelFromCommand, i + 2, j - (i + 1)))
        End If
    End Sub

    '****************************************************************************************
    ' This subroutine is to clean up objects and memory.
    '****************************************************************************************
    Public Sub Cleanup()
        ' Sets Status back to LS_SUCCESS; called between search passes.
        Try
            Status = LS_SUCCESS
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes only space characters; tabs and other whitespace stay in the string.
    ''' </summary>
    Public Function Squeeze(s As String) As String
        Dim i As Integer
        Dim t As String
        Squeeze = ""
        t = ""

        For i = 1 To Len(s)
            If Mid$(s, i, 1) <> " " Then
                t = t & Mid$(s, i, 1)
            End If
        Next

        Squeeze = t
    End Function

    Public Sub GetTypeOfLicense()
        With LMLicense
            ' Standalone licenses are labelled Trial Standalone, Commuter or Standalone. Network
            ' licenses have no commuter label, only Trial Network or Network.
            If .StandaloneLicense Then
                If .TypeOfLicense = 1 Then  'Trial and Demo
                    TypeOfLicense = "Trial Standalone"
                ElseIf .TypeOfLicense = 2 Then
                    TypeOfLicense = "Commuter"
                Else
                    TypeOfLicense = "Standalone"
                End If
            Else
                If .TypeOfLicense = 1 Then  'Trial and Demo
                    TypeOfLicense = "Trial Network"
                Else
                    TypeOfLicense = "Network"
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows a box only when the level came from Level.txt, an .ini setting or the command line;
    ''' during an update, or with LevelDef empty, it stays silent.
    ''' </summary>
    Private Sub LevelErrMsg()
        Dim s As String = ""

        Select Case LevelDef

            Case "file"

                s = "Unable to find license for feature " & FeatureNames(ProgramLevel) & " defined by " & LevelFileName

            Case "ini"

                s = "Unable to find license for feature " & FeatureNames(ProgramLevel) & " defined by .ini file"

            Case "arg"

                s = "Unable to find license for feature " & FeatureNames(ProgramLevel) & " defined by command line argument"

            Case "update"
        End Select

        If s <> "" Then
            If LmHostFileName <> "" Then
                ' Names the server from the last LMHost.ini line that DefinedServerFix tried.
                s = s & " on server " & server & "."
            Else
                s = s & "."
            End If

            ' Chr(13) puts the second sentence on its own line in the box.
            MsgBox(s & Chr(13) & "Program will search for another license.", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Returns False without checking anything.
    ''' </summary>
    Public Function ActCheck() As Boolean

        ActCheck = False

    End Function

    ''' <summary>
    ''' Sequential layout keeps the fields in declared order when GetNativeSystemInfo fills the
    ''' structure.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Structure SYSTEM_INFO
        Dim dwOemID As Integer
        Dim dwPageSize As Integer
        Dim lpMinimumApplicationAddress As Integer
        Dim lpMaximumApplicationAddress As Integer
        Dim dwActiveProcessorMask As Integer
        Dim dwNumberOrfProcessors As Integer
        Dim dwProcessorType As Integer
        Dim dwAllocationGranularity As Integer
        Dim dwReserved As Integer
    End Structure

End Module
