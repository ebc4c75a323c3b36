''' <summary>
''' Lets the user choose the display colors for columns, footings and piles. The caller sets
''' DisplayOptions and Template before showing the form. On load, each swatch picture box gets a
''' solid bitmap of its current color, and the items that do not apply to the template are disabled.
''' Clicking a swatch opens a color dialog seeded with that color. An OK there writes the new color
''' to DisplayOptions and to the swatch right away, not when cmdOK is pressed. cmdOK and cmdCancel
''' only set DialogResult and close.
''' </summary>
Public Class MatColor
    ''' <summary>
    ''' Must be assigned before the form loads, because MatColor_Load reads its three colors to draw
    ''' the swatches.
    ''' </summary>
    Public DisplayOptions As DisplayOptions

    ''' <summary>
    ''' The template that this dialog is applicable to.
    ''' </summary>
    Public Template As Templates

#Region "Form Event Handlers"
    Private Sub MatColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set display option color
        pixColumns.Image = GetButtonImage(DisplayOptions.Columns)
        pixFootings.Image = GetButtonImage(DisplayOptions.Footings)
        pixPiles.Image = GetButtonImage(DisplayOptions.Piles)

        DisableItems()
    End Sub
    Private Sub DisableItems()
        ' Columns and footings use the same four-template test. For example, with Template =
        ' PileCap all three rows stay enabled.
        Dim bEnableColumns As Boolean = (Template = Templates.IsolatedFooting Or Template = Templates.CombinedFooting Or Template = Templates.PileCap Or Template = Templates.PileBatter)
        Dim bEnableFootings As Boolean = (Template = Templates.IsolatedFooting Or Template = Templates.CombinedFooting Or Template = Templates.PileCap Or Template = Templates.PileBatter)
        ' Piles are enabled for every template except the two footing templates. With
        ' IsolatedFooting, columns and footings are enabled and piles are disabled.
        Dim bEnablePiles As Boolean = Not (Template = Templates.IsolatedFooting Or Template = Templates.CombinedFooting)

        lblColumns.Enabled = bEnableColumns
        lblFootings.Enabled = bEnableFootings
        lblPiles.Enabled = bEnablePiles

        pixColumns.Enabled = bEnableColumns
        pixFootings.Enabled = bEnableFootings
        pixPiles.Enabled = bEnablePiles
    End Sub
    ''' <summary>
    ''' One handler serves all three swatches, and the clicked one is identified through sender.
    ''' </summary>
    Private Sub pixColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pixPiles.Click, pixFootings.Click, pixColumns.Click
        'Select Display Options
        Dim colorBox As New ColorDialog
        Dim enlargeShape As System.Windows.Forms.PictureBox = CType(sender, PictureBox)


        ' Matches the sender by control Name, so each swatch needs a distinct Name.
        Select Case enlargeShape.Name
            Case pixColumns.Name
                colorBox.Color = DisplayOptions.Columns
            Case pixFootings.Name
                colorBox.Color = DisplayOptions.Footings
            Case pixPiles.Name
                colorBox.Color = DisplayOptions.Piles
        End Select

        ' A result other than OK leaves both the swatch and DisplayOptions unchanged.
        If colorBox.ShowDialog = Windows.Forms.DialogResult.OK Then

            Select Case enlargeShape.Name
                Case pixColumns.Name
                    pixColumns.Image = GetButtonImage(colorBox.Color)
                    DisplayOptions.Columns = colorBox.Color
                Case pixFootings.Name
                    pixFootings.Image = GetButtonImage(colorBox.Color)
                    DisplayOptions.Footings = colorBox.Color
                Case pixPiles.Name
                    pixPiles.Image = GetButtonImage(colorBox.Color)
                    DisplayOptions.Piles = colorBox.Color
            End Select

        End If

        colorBox.Dispose()
        colorBox = Nothing
    End Sub
    ''' <summary>
    ''' Builds a new 24x24 bitmap filled pixel by pixel with one color, which is 576 SetPixel calls.
    ''' The swatch's previous image is simply replaced.
    ''' </summary>
    Private Function GetButtonImage(ByVal color As Color) As Bitmap

        Dim bmp As New Bitmap(24, 24)
        For i As Integer = 0 To bmp.Width - 1
            For j As Integer = 0 To bmp.Height - 1
                bmp.SetPixel(i, j, color)
            Next
        Next

        Return bmp
    End Function
#End Region
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
