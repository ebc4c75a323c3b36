' Holds a module-level sParameterInTextSet and Win32 declarations for getting a window's device
' context, reading its capabilities and releasing it; with no access modifier the module is Friend
' to this assembly.
Imports ZENLELIX.NAUtil.Common

Namespace Gr2D

    Module mGraphicsMain

        Public Params As sParameterInTextSet

        Public Declare Function GetDC Lib "USER32" (ByVal hWnd As Integer) As Integer

        Public Declare Function GetDeviceCaps Lib "gdi32" _
              (ByVal hDC As Integer, ByVal iCapabilitiy As Integer) As Integer

        ''' <summary>
        ''' A device context obtained by GetDC is handed back through ReleaseDC with the same window
        ''' handle.
        ''' </summary>
        Public Declare Function ReleaseDC Lib "USER32" _
              (ByVal hWnd As Integer, ByVal hDC As Integer) As Integer


    End Module

End Namespace
