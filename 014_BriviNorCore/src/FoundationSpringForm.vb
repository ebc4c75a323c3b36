' Edits the six stiffness components of a FoundationSpring, three translational (Dx, Dy, Dz) and
' three rotational (Rx, Ry, Rz), each through a combo box and a text box. Each component is one
' Double: zero, negative or a stiffness. SelectedIndexBy maps these to combo indices 0, 1 and 2,
' and ValueBy maps them back. Load fills the controls from Spring in display units. OK converts
' back and writes Spring only when all six boxes parse, and the combo handlers show a text box
' just for indices above 1.
Option Strict On
Imports ZenvoTia = ZENLELIX.ZenvoTia

Public Class FoundationSpringForm

    ''' <summary>
    ''' Callers may assign this before the form loads. OK writes its fields in place, while Cancel
    ''' leaves them as they were.
    ''' </summary>
    Public Spring As FoundationSpring

    Private Sub FoundationSpring_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Spring Is Nothing Then
            Spring = New FoundationSpring
        End If
        HelpConnection.SetHelp(Me, HelpProvider1, 916, 730)

        Dim uType As ZenvoTia.cDisplayUnit.eType = ZenvoTia.cDisplayUnit.eType.Stiffness
        Dim rType As ZenvoTia.cDisplayUnit.eType = ZenvoTia.cDisplayUnit.eType.PartialStiffness__der_Angle
        Dim uText As String = ZENLELIX.NAUtil.Common.xApp.UnitLabel(uType)

        ' Translational stiffness uses the Stiffness unit label, and rotational stiffness uses the
        ' PartialStiffness__der_Angle label per radian.
        Label14.Text = "Stiffness, " & uText & vbCrLf & "or " & ZENLELIX.NAUtil.Common.xApp.UnitLabel(rType) & "/rad"
        ' Combos are set before the text boxes because each SelectedIndex change runs a handler
        ' that writes "0" into a visible box. Filling the boxes afterwards keeps the stored values
        ' from being overwritten.
        cmbU1.SelectedIndex = SelectedIndexBy(Spring.Dx)
        cmbU2.SelectedIndex = SelectedIndexBy(Spring.Dy)
        cmbU3.SelectedIndex = SelectedIndexBy(Spring.Dz)
        cmbR1.SelectedIndex = SelectedIndexBy(Spring.Rx)
        cmbR2.SelectedIndex = SelectedIndexBy(Spring.Ry)
        cmbR3.SelectedIndex = SelectedIndexBy(Spring.Rz)

        ' Every box gets its converted stored value even for index 0 or 1, so with Dx at -1 the
        ' box for Dx holds -1 converted to display units.
        numU1.Text = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Dx, uType))
        numU2.Text = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Dy, uType))
        numU3.Text = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Dz, uType))
        numR1.Text = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Rx, rType))
        numR2.Text = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Ry, rType))
        numR3.Text = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Rz, rType))

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Dim uType As ZenvoTia.cDisplayUnit.eType = ZenvoTia.cDisplayUnit.eType.Stiffness
        Dim rType As ZenvoTia.cDisplayUnit.eType = ZenvoTia.cDisplayUnit.eType.PartialStiffness__der_Angle

        ' All six boxes are parsed even when hidden, and their values are used only for Partial
        ' Fixity. Each assignment parses its own box, so any box whose text CDbl cannot convert
        ' stops the method before any Spring field changes.
        Dim dx, dy, dz, rx, ry, rz As Double
        Try
            dx = ValueBy(cmbU1.SelectedIndex, ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numU1.Text), uType))
            dy = ValueBy(cmbU2.SelectedIndex, ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numU2.Text), uType))
            dz = ValueBy(cmbU3.SelectedIndex, ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numU3.Text), uType))
            rx = ValueBy(cmbR1.SelectedIndex, ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numR1.Text), rType))
            ry = ValueBy(cmbR2.SelectedIndex, ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numR2.Text), rType))
            rz = ValueBy(cmbR3.SelectedIndex, ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numR3.Text), rType))
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            System.Windows.Forms.MessageBox.Show(Me, "Enter a numeric stiffness value.", Me.Text)
            Exit Sub
        End Try
        Spring.Dx = dx
        Spring.Dy = dy
        Spring.Dz = dz
        Spring.Rx = rx
        Spring.Ry = ry
        Spring.Rz = rz

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmbU1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbU1.SelectedIndexChanged
        ' The box shows only for indices above 1, where ValueBy keeps the typed value. Switching
        ' to such an index resets the text to 0.
        numU1.Visible = (cmbU1.SelectedIndex > 1)
        If numU1.Visible Then numU1.Text = CStr(0)
    End Sub

    Private Sub cmbU2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbU2.SelectedIndexChanged
        numU2.Visible = (cmbU2.SelectedIndex > 1)
        If numU2.Visible Then numU2.Text = CStr(0)
    End Sub

    Private Sub cmbU3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbU3.SelectedIndexChanged
        numU3.Visible = (cmbU3.SelectedIndex > 1)
        If numU3.Visible Then numU3.Text = CStr(0)
    End Sub

    Private Sub cmbR1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbR1.SelectedIndexChanged
        numR1.Visible = (cmbR1.SelectedIndex > 1)
        If numR1.Visible Then numR1.Text = CStr(0)
    End Sub

    Private Sub cmbR2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbR2.SelectedIndexChanged
        numR2.Visible = (cmbR2.SelectedIndex > 1)
        If numR2.Visible Then numR2.Text = CStr(0)
    End Sub

    Private Sub cmbR3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbR3.SelectedIndexChanged
        numR3.Visible = (cmbR3.SelectedIndex > 1)
        If numR3.Visible Then numR3.Text = CStr(0)
    End Sub

    ''' <summary>
    ''' For example, 0 gives 0, -1 gives 1 and 5000 gives 2. A stiffness typed as 0 under index 2 is
    ''' saved as 0 and reopens as index 0.
    ''' </summary>
    Private Function SelectedIndexBy(ByVal val As Double) As Integer
        If val = 0 Then
            Return 0
        ElseIf val < 0 Then
            Return 1
        Else
            Return 2
        End If
    End Function

    ''' <summary>
    ''' Index 1 yields -1 whatever the box holds, so any negative value loaded as index 1 is saved
    ''' back as -1.
    ''' </summary>
    Private Function ValueBy(ByVal index As Integer, ByVal value As Double) As Double
        Select Case index
            Case 0 : Return 0
            Case 1 : Return -1
            Case Else : Return value
        End Select
    End Function

End Class
