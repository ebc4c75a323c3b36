' Two value-type records carry one mouse event around: sMouseCord holds button, key, Single device
' and Double raw and final coordinate pairs, Active and Cancel flags and parameters, while
' sMouseEventCords wraps the MouseEventArgs with an X, Y pair.
Imports System.Windows.Forms

Namespace Gr2D

    ''' <summary> 
    ''' A structure to pass mouse cordinates
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure sMouseCord
        Public Button As MouseButtons
        Public Key As Keys
        Public XDev As Single
        Public YDev As Single
        Public XRaw As Double
        Public YRaw As Double
        Public X As Double
        Public Y As Double
        Public Active As Boolean
        ''' <summary>
        ''' Being a structure field, Cancel set on a copy passed ByVal does not reach the caller's
        ''' value.
        ''' </summary>
        Public Cancel As Boolean
        Public Params As Common.sParameterInTextSet
    End Structure

    Public Structure sMouseEventCords
        Public Args As MouseEventArgs
        Public EventOn As Boolean
        Public X As Double
        Public Y As Double
        Public Params As Common.sParameterInTextSet
    End Structure

End Namespace
