Imports Microsoft.Win32

''' <summary>
''' Clears the ProgID and CLSID keys that the current and earlier versions of the API left in the
''' registry, so that no client starts a version that is not registered anymore.
''' </summary>
Public Module CleanModule

    ''' <summary>
    ''' Deletes each ProgID given (with the CLSID key that it names) and each CLSID given; an
    ''' entry given as Nothing, or not in the registry, is passed over.
    ''' </summary>
    Public Sub Clean(progId As String, guid As String, guidV1 As String, progIdV1 As String,
                     guidApiV1 As String, progIdApiV1 As String, otherProgId As String, otherGuid As String)
        Using classes As RegistryKey = Registry.LocalMachine.OpenSubKey(cUnRegister.ClassesKey, True)
            If classes Is Nothing Then Return
            For Each name As String In {progId, progIdV1, progIdApiV1, otherProgId}
                If Not String.IsNullOrEmpty(name) Then cUnRegister.DeleteProgId(classes, name)
            Next
            For Each clsid As String In {guid, guidV1, guidApiV1, otherGuid}
                If Not String.IsNullOrEmpty(clsid) Then classes.DeleteSubKeyTree("CLSID\" & clsid, False)
            Next
        End Using
    End Sub

End Module
