' Stand-in for the COM class registry's ProgID lookup (Type.GetTypeFromProgID): Mono has no unmanaged activation and
' throws NotImplementedException there. Here a ProgID is registered when a loaded assembly holds a class whose ProgId
' attribute is that ProgID, the same classes that CreateObject makes.
Imports System.Runtime.InteropServices

Public Module ComRegistry
    ''' <summary>The class registered under progID, or Nothing when there is none.</summary>
    Public Function GetTypeFromProgID(progID As String) As Type
        Try
            Return Type.GetTypeFromProgID(progID)
        Catch ex As NotImplementedException
        End Try
        For Each asm In AppDomain.CurrentDomain.GetAssemblies()
            Dim types As Type()
            Try
                types = asm.GetTypes()
            Catch ex As Reflection.ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            End Try
            For Each t In types
                Dim attr = CType(Attribute.GetCustomAttribute(t, GetType(ProgIdAttribute)), ProgIdAttribute)
                If attr IsNot Nothing AndAlso String.Equals(attr.Value, progID, StringComparison.OrdinalIgnoreCase) Then Return t
            Next
        Next
        Return Nothing
    End Function
End Module
