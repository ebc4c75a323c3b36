Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Interop

''' <summary>
''' Attached properties that turn a window's minimize and maximize boxes on or off (ViewBase sets
''' both to False). The window style is changed once the window has its handle.
''' </summary>
Public NotInheritable Class WindowHelper

    ''' <summary>
    ''' Each change to either attached property goes through OnStyleChanged. If the window already
    ''' has a handle, the style is rewritten at once; otherwise the rewrite waits for
    ''' SourceInitialized. ApplyStyle reads the current Win32 window style, sets or clears the two
    ''' box bits from both properties' values, and writes the style back. Because both properties
    ''' share one handler, every application applies both flags together.
    ''' </summary>
    Private Const GWL_STYLE As Integer = -16
    Private Const WS_MAXIMIZEBOX As Integer = &H10000
    Private Const WS_MINIMIZEBOX As Integer = &H20000

    <DllImport("user32.dll")>
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    <DllImport("user32.dll")>
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    End Function

    ''' <summary>
    ''' Both properties default to True, so a window that never sets them keeps its boxes. The
    ''' change callback runs only when a new value differs from the old one.
    ''' </summary>
    Public Shared ReadOnly CanMinimize As DependencyProperty = DependencyProperty.RegisterAttached("CanMinimize", GetType(Boolean), GetType(WindowHelper), New PropertyMetadata(True, AddressOf OnStyleChanged))
    Public Shared ReadOnly CanMaximize As DependencyProperty = DependencyProperty.RegisterAttached("CanMaximize", GetType(Boolean), GetType(WindowHelper), New PropertyMetadata(True, AddressOf OnStyleChanged))

    Public Shared Function GetCanMinimize(ByVal window As Window) As Boolean
        Return CBool(window.GetValue(CanMinimize))
    End Function

    Public Shared Sub SetCanMinimize(ByVal window As Window, ByVal value As Boolean)
        window.SetValue(CanMinimize, value)
    End Sub

    Public Shared Function GetCanMaximize(ByVal window As Window) As Boolean
        Return CBool(window.GetValue(CanMaximize))
    End Function

    Public Shared Sub SetCanMaximize(ByVal window As Window, ByVal value As Boolean)
        window.SetValue(CanMaximize, value)
    End Sub

    Private Shared Sub OnStyleChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim window As Window = TryCast(d, Window)
        If window Is Nothing Then Exit Sub
        ' Removing the handler before adding it keeps a single subscription when both properties
        ' are set before the handle exists, so ApplyStyle runs only once.
        If New WindowInteropHelper(window).Handle = IntPtr.Zero Then
            RemoveHandler window.SourceInitialized, AddressOf OnSourceInitialized
            AddHandler window.SourceInitialized, AddressOf OnSourceInitialized
        Else
            ApplyStyle(window)
        End If
    End Sub

    Private Shared Sub OnSourceInitialized(ByVal sender As Object, ByVal e As EventArgs)
        ApplyStyle(CType(sender, Window))
    End Sub

    Private Shared Sub ApplyStyle(ByVal window As Window)
        Dim hWnd As IntPtr = New WindowInteropHelper(window).Handle
        Dim style As Integer = GetWindowLong(hWnd, GWL_STYLE)
        ' For example, with CanMinimize False, style And Not &H20000 clears only that bit and
        ' leaves every other style bit as it was read.
        style = If(GetCanMinimize(window), style Or WS_MINIMIZEBOX, style And Not WS_MINIMIZEBOX)
        style = If(GetCanMaximize(window), style Or WS_MAXIMIZEBOX, style And Not WS_MAXIMIZEBOX)
        SetWindowLong(hWnd, GWL_STYLE, style)
    End Sub

End Class
