' Maps the integer codes of the ColorTypes enumeration onto System.Drawing colors, and turns a
' Color back into a packed RGB integer. ColorFromColorTypes casts the code to ColorTypes and
' returns either a named framework color or a grey built with equal red, green and blue channels.
' ColorToRGB drops the alpha channel and packs the other three channels. The two functions share
' no state and can be called in any order.
Imports Microsoft.VisualBasic

Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports ZENLELIX.ZenleLixCOMENgEntitiesLIB

Module ColorModule

    ''' <summary> Converts the ColorTypes enumation into an System.Drawing.Color</summary>
    ''' <returns>System.Drawing.Color</returns>
    Public Function ColorFromColorTypes(ByVal inColor As Integer) As System.Drawing.Color

        ' The integer is cast without a range check. A code that matches no Case falls through to
        ' End Function and returns the default Color structure, which is Color.Empty.
        Select Case CType(inColor, ColorTypes)
            Case ColorTypes.ClrBlack
                Return Drawing.Color.Black
            ' The greys are built with FromArgb(r, g, b), which gives full opacity. The level
            ' falls from 230 for ClrGreyLightLight to 80 for ClrGreyDarkDark, so a lower number is
            ' a darker grey.
            Case ColorTypes.ClrGreyLightLight
                Return Drawing.Color.FromArgb(230, 230, 230)
            Case ColorTypes.ClrGreyLighter
                Return Drawing.Color.FromArgb(220, 220, 220)
            Case ColorTypes.ClrGreyLight
                Return Drawing.Color.FromArgb(200, 200, 200)
            Case ColorTypes.ClrGrey
                Return Drawing.Color.FromArgb(180, 180, 180)
            Case ColorTypes.ClrGreyer
                Return Drawing.Color.FromArgb(140, 140, 140)
            Case ColorTypes.ClrGreyDark
                Return Drawing.Color.FromArgb(120, 120, 120)
            Case ColorTypes.ClrGreyDarker
                Return Drawing.Color.FromArgb(90, 90, 90)
            Case ColorTypes.ClrGreyDarkDark
                Return Drawing.Color.FromArgb(80, 80, 80)
            Case ColorTypes.ClrRedLight
                Return Drawing.Color.LightPink
            Case ColorTypes.ClrRed
                Return Drawing.Color.Red
            Case ColorTypes.ClrRedDark
                Return Drawing.Color.DarkRed
            Case ColorTypes.ClrYellowLight
                Return Drawing.Color.LightYellow
            Case ColorTypes.ClrYellow
                Return Drawing.Color.Yellow
            Case ColorTypes.ClrYellowDark
                Return Drawing.Color.DarkOrange
            Case ColorTypes.ClrGreenLight
                Return Drawing.Color.LightGreen
            Case ColorTypes.ClrGreen
                Return Drawing.Color.Green
            Case ColorTypes.ClrGreenDark
                Return Drawing.Color.DarkGreen
            Case ColorTypes.ClrPurpleLight
                Return Drawing.Color.LightSalmon
            Case ColorTypes.ClrPurple
                Return Drawing.Color.Purple
            Case ColorTypes.ClrPurpleDark
                Return Drawing.Color.DarkSalmon
            Case ColorTypes.ClrOrangeLight
                Return Drawing.Color.LightPink
            Case ColorTypes.ClrOrange
                Return Drawing.Color.Orange
            Case ColorTypes.ClrOrangeDark
                Return Drawing.Color.DarkOrange
            Case ColorTypes.ClrBrownLight
                Return Drawing.Color.LightGoldenrodYellow
            Case ColorTypes.ClrBrown
                Return Drawing.Color.Brown
            Case ColorTypes.ClrBrownDark
                Return Drawing.Color.DarkGoldenrod
            Case ColorTypes.ClrBlueLight
                Return Drawing.Color.LightBlue
            Case ColorTypes.ClrBlue
                Return Drawing.Color.Blue
            Case ColorTypes.ClrBlueDark
                Return Drawing.Color.DarkBlue
            Case ColorTypes.ClrCyanLight
                Return Drawing.Color.LightCyan
            Case ColorTypes.ClrCyan
                Return Drawing.Color.Cyan
            Case ColorTypes.ClrCyanDark
                Return Drawing.Color.DarkCyan
            Case ColorTypes.ClrSeaLight
                Return Drawing.Color.SeaGreen
            Case ColorTypes.ClrSea
                Return Drawing.Color.LightCoral
            Case ColorTypes.ClrSeaDark
                Return Drawing.Color.Coral
            Case ColorTypes.ClrWhite
                Return Drawing.Color.White
        End Select

    End Function
    ''' <summary>Converts a color to a RGB value used by GDO</summary>
    ''' <returns>An integer which is GDO's RGB value for the color</returns>
    Public Function ColorToRGB(ByVal inColor As System.Drawing.Color) As Integer
        ' RGB from Microsoft.VisualBasic puts red in the low byte, then green, then blue.
        ' Color.Red (255, 0, 0) gives 255, and Color.Blue (0, 0, 255) gives 16711680. Alpha is
        ' ignored, so any transparency is lost in the packed value.
        Return RGB(inColor.R, inColor.G, inColor.B)
    End Function

End Module
