''' <summary>
''' Names a palette of colours as whole numbers packed as 0xRRGGBB, with red in the high byte and
''' blue in the low byte, as ClrRed = &amp;HFF0000 and ClrBlue = &amp;HFF show. The greys use one
''' equal byte per channel, running from ClrGreyLightLight (E6 each) down to ClrGreyDarkDark (50
''' each), between ClrWhite and ClrBlack = 0.
''' </summary>
Public Enum ColorTypes
    ClrBlack = 0
    ClrGreyLightLight = &HE6E6E6
    ClrGreyLighter = &HDCDCDC
    ClrGreyLight = &HC8C8C8
    ClrGrey = &HB4B4B4
    ClrGreyer = &H8C8C8C
    ClrGreyDark = &H787878
    ClrGreyDarker = &H5A5A5A
    ClrGreyDarkDark = &H505050
    ClrRedLight = &HFF8080
    ClrRed = &HFF0000
    ClrRedDark = &H800000
    ClrYellowLight = &HFFFF80
    ClrYellow = &HFFFF00
    ClrYellowDark = &HFFB500
    ClrGreenLight = &HFF00
    ClrGreen = &HBF00
    ClrGreenDark = &H8000
    ClrPurpleLight = &HFF80FF
    ClrPurple = &HFF00BF
    ClrPurpleDark = &HBF00BF
    ClrOrangeLight = &HFFBF00
    ClrOrange = &HFF8000
    ClrOrangeDark = &HFF4000
    ClrBrownLight = &HFFBF80
    ClrBrown = &HBF8000
    ClrBrownDark = &H804000
    ClrBlueLight = &H40BFFF
    ClrBlue = &HFF
    ClrBlueDark = &HBF
    ClrCyanLight = &HBFFFFF
    ClrCyan = &HFFFF
    ClrCyanDark = &HBFFF
    ClrSeaLight = &H4019BF
    ClrSea = &H40BFBF
    ClrSeaDark = &H4080BF
    ClrWhite = &HFFFFFF
End Enum
