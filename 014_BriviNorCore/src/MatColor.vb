' Shows a color picker for three structural element kinds: columns, footings and piles. On load,
' each picture box is filled with the matching color from DisplayOptions, and the boxes are
' enabled or disabled to suit Template, so the caller must set both fields before the form loads.
' Clicking a box opens a ColorDialog preset to that box's current color. Choosing OK in that
' dialog repaints the box and writes the new color into DisplayOptions right away, before this
' form's own OK or Cancel is pressed.
Imports ZenleLix.NAUtil.Gr2D

Public Class MatColor
    Public DisplayOptions As DisplayOptions
    Public Template As Templates


    Private Sub MatColor_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        pixColumns.Image = GetButtonImage(DisplayOptions.Columns)
        pixFootings.Image = GetButtonImage(DisplayOptions.Footings)
        pixPiles.Image = GetButtonImage(DisplayOptions.Piles)

        DisableItems()
    End Sub

    ''' <summary>
    ''' Columns and footings are enabled only for the four footing and pile templates. Piles are
    ''' enabled for every template except the isolated and combined footings. For example, PileCap
    ''' enables all three, IsolatedFooting disables only piles, and any other template enables only
    ''' piles.
    ''' </summary>
    Private Sub DisableItems()
        Dim ColumnCondition, FootingCondition, PileCondition As Boolean

        FootingCondition = (Template = Templates.IsolatedFooting Or Template = Templates.CombinedFooting _
                                 Or Template = Templates.PileCap Or Template = Templates.PileBatter)

        ColumnCondition = (Template = Templates.IsolatedFooting Or Template = Templates.CombinedFooting _
                                 Or Template = Templates.PileCap Or Template = Templates.PileBatter)

        PileCondition = Not (Template = Templates.IsolatedFooting Or _
                                           Template = Templates.CombinedFooting)

        lblColumns.Enabled = ColumnCondition
        lblFootings.Enabled = FootingCondition
        lblPiles.Enabled = PileCondition

        pixColumns.Enabled = ColumnCondition
        pixFootings.Enabled = FootingCondition
        pixPiles.Enabled = PileCondition
    End Sub

    ''' <summary>
    ''' One handler serves all three boxes and finds the clicked box by comparing control names.
    ''' Both Select blocks must match the same three names, or a click reads one color and stores
    ''' another.
    ''' </summary>
    Private Sub pixColor_Click(sender As Object, e As EventArgs) Handles pixColumns.Click,
        pixFootings.Click, pixPiles.Click
        Dim dialogColor As New ColorDialog
        Dim pixSender As PictureBox = CType(sender, PictureBox)

        Select Case pixSender.Name
            Case pixColumns.Name
                dialogColor.Color = DisplayOptions.Columns
            Case pixFootings.Name
                dialogColor.Color = DisplayOptions.Footings
            Case pixPiles.Name
                dialogColor.Color = DisplayOptions.Piles
        End Select

        ' On Cancel the swatch and DisplayOptions are left as they were.
        If dialogColor.ShowDialog() = DialogResult.OK Then

            Select Case pixSender.Name
                Case pixColumns.Name
                    pixColumns.Image = GetButtonImage(dialogColor.Color)
                    DisplayOptions.Columns = dialogColor.Color
                Case pixFootings.Name
                    pixFootings.Image = GetButtonImage(dialogColor.Color)
                    DisplayOptions.Footings = dialogColor.Color
                Case pixPiles.Name
                    pixPiles.Image = GetButtonImage(dialogColor.Color)
                    DisplayOptions.Piles = dialogColor.Color
            End Select
        End If
        dialogColor.Dispose()
        dialogColor = Nothing

    End Sub

    ''' <summary>
    ''' Builds a solid 24 by 24 swatch by setting each of its 576 pixels one at a time.
    ''' </summary>
    Private Function GetButtonImage(ByVal color As System.Drawing.Color) As Bitmap
        Dim bitmap As New Bitmap(24, 24)

        For i As Integer = 0 To bitmap.Width - 1
            For j As Integer = 0 To bitmap.Height - 1
                bitmap.SetPixel(i, j, color)
            Next
        Next

        Return bitmap

    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Setting DialogResult makes a ShowDialog call return OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
