Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices.ComTypes

''' <summary>
''' Lookups of running program objects for Helper: by ProgID among the active objects, or by display
''' name ("progID:pid") in the running object table. Both throw where COM is not to be had; Helper
''' catches that and returns Nothing.
''' </summary>
Friend NotInheritable Class NativeMethods
    Private Sub New()
    End Sub

    <DllImport("ole32.dll")>
    Private Shared Function GetRunningObjectTable(ByVal reserved As Integer, ByRef prot As IRunningObjectTable) As Integer
    End Function

    <DllImport("ole32.dll")>
    Private Shared Function CreateBindCtx(ByVal reserved As Integer, ByRef ppbc As IBindCtx) As Integer
    End Function

    Friend Shared Function GetActiveObject(ByVal progID As String) As Object
        Return Marshal.GetActiveObject(progID)
    End Function

    ''' <summary>
    ''' The object registered in the running object table under displayName, or Nothing.
    ''' </summary>
    Friend Shared Function GetObjectFromROT(ByVal displayName As String) As Object
        Dim rot As IRunningObjectTable = Nothing
        Dim monikers As IEnumMoniker = Nothing
        Dim ctx As IBindCtx = Nothing
        If GetRunningObjectTable(0, rot) <> 0 OrElse CreateBindCtx(0, ctx) <> 0 Then Return Nothing
        rot.EnumRunning(monikers)
        Dim found(0) As IMoniker
        Do While monikers.Next(1, found, IntPtr.Zero) = 0
            Dim name As String = Nothing
            found(0).GetDisplayName(ctx, Nothing, name)
            If name IsNot Nothing AndAlso name.EndsWith(displayName, StringComparison.OrdinalIgnoreCase) Then
                Dim obj As Object = Nothing
                rot.GetObject(found(0), obj)
                Return obj
            End If
        Loop
        Return Nothing
    End Function
End Class

''' <summary>
''' Lets a client that loads this library from another folder still bind to it: a request for this
''' assembly's simple name, any version, is answered with the loaded file.
''' </summary>
Friend Module modOAPI
    Friend Sub AddResolveEventHandler()
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
    End Sub

    Private Function MyResolveEventHandler(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        Dim myAssem = System.Reflection.Assembly.GetExecutingAssembly()
        If myAssem.GetName().Name = New System.Reflection.AssemblyName(args.Name).Name Then
            Return System.Reflection.Assembly.LoadFrom(myAssem.Location)
        End If
        Return Nothing
    End Function
End Module
