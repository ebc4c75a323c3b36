#Region "Imports statements"
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
#End Region

#Region "Namespace region"
#End Region

#Region "Main class declaration"

''' <summary>
''' Form designed to show and optionally allow modification of a FoundationSpring
''' </summary>
Public Class FoundationSpringForm

#Region "Class member variables"
    ''' <summary>
    ''' Spring data to be shown on this form
    ''' </summary>
    Public Spring As FoundationSpring
#End Region

#Region "Event procedures"

#Region "Form startup"
    Private Sub FoundationSpring_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set default spring data type if needed (needed for when form is run in run time and does not get passed a class)
        If Spring Is Nothing Then
            ' A new default spring lets the form open when the caller assigns none.
            Spring = New FoundationSpring
        End If

        ' Set help provider data for this form
        HelpConnection.SetHelp(Me, HelpProvider1, 916, 730)

        ' Set units for translation and rotational stiffness
        Dim force As cDisplayUnit.eType = cDisplayUnit.eType.ForcePerLengthfpL
        Dim moment As cDisplayUnit.eType = cDisplayUnit.eType.PartialStiffness__der_Angle
        Dim ForceUnit As String = xApp.UnitLabel(force)
        ' The stiffness label shows the unit of force per length for the translations and of
        ' moment per radian for the rotations, the types used for their conversions on this form.
        Label14.Text = "Stiffness, " & ForceUnit & vbCrLf & "or " & xApp.UnitLabel(moment) & "/rad"

        ' Set restraint combo boxes and text boxes to initial value
        cmbU1.SelectedIndex = SelectedIndexBy(Spring.Dx)
        cmbU2.SelectedIndex = SelectedIndexBy(Spring.Dy)
        cmbU3.SelectedIndex = SelectedIndexBy(Spring.Dz)
        cmbR1.SelectedIndex = SelectedIndexBy(Spring.Rx)
        cmbR2.SelectedIndex = SelectedIndexBy(Spring.Ry)
        cmbR3.SelectedIndex = SelectedIndexBy(Spring.Rz)
        ' The text boxes must be filled after the combo boxes. Setting SelectedIndex above
        ' raises SelectedIndexChanged, which resets a visible box to 0, so filling them first
        ' would lose the stored stiffness. Hidden rows still get a converted number here, and
        ' cmdOK_Click relies on it.
        numU1.Text = xApp.FloatTxt(xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Dx, force))
        numU2.Text = xApp.FloatTxt(xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Dy, force))
        numU3.Text = xApp.FloatTxt(xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Dz, force))
        numR1.Text = xApp.FloatTxt(xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Rx, moment))
        numR2.Text = xApp.FloatTxt(xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Ry, moment))
        numR3.Text = xApp.FloatTxt(xApp.WorkUnits.ConvertFromDBToDisplay(Spring.Rz, moment))

    End Sub
#End Region

#Region "Process OK button"
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Update spring data
        Dim force As cDisplayUnit.eType = cDisplayUnit.eType.ForcePerLengthfpL
        Dim moment As cDisplayUnit.eType = cDisplayUnit.eType.PartialStiffness__der_Angle
        ' CDbl runs on every row, including hidden Free and Fixed rows, so each box must hold
        ' numeric text. ValueBy then discards the number for those rows. A box that CDbl cannot
        ' convert stops the method before any Spring field changes.
        Dim dx, dy, dz, rx, ry, rz As Double
        Try
            dx = ValueBy(cmbU1.SelectedIndex, xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numU1.Text), force))
            dy = ValueBy(cmbU2.SelectedIndex, xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numU2.Text), force))
            dz = ValueBy(cmbU3.SelectedIndex, xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numU3.Text), force))
            rx = ValueBy(cmbR1.SelectedIndex, xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numR1.Text), moment))
            ry = ValueBy(cmbR2.SelectedIndex, xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numR2.Text), moment))
            rz = ValueBy(cmbR3.SelectedIndex, xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(numR3.Text), moment))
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

        ' Return dialog result as OK
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        ' Close this form
        Me.Close()
    End Sub
#End Region

#Region "Process Cancel button"

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Return dialog result as a cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        ' Close this form
        Me.Close()
    End Sub

#End Region

#Region "Process change in needed combo boxes"

    Private Sub cmbU1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbU1.SelectedIndexChanged
        ' Show number input box if partial fixity is selected for this item
        numU1.Visible = (cmbU1.SelectedIndex > 1)
        ' Choosing Partial Fixity clears the stiffness to 0. The user must then enter a
        ' positive value or the row reloads as Free.
        If numU1.Visible Then numU1.Text = 0
    End Sub

    Private Sub cmbU2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbU2.SelectedIndexChanged
        ' Show number input box if partial fixity is selected for this item
        numU2.Visible = (cmbU2.SelectedIndex > 1)
        If numU2.Visible Then numU2.Text = 0
    End Sub

    Private Sub cmbU3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbU3.SelectedIndexChanged
        ' Show number input box if partial fixity is selected for this item
        numU3.Visible = (cmbU3.SelectedIndex > 1)
        If numU3.Visible Then numU3.Text = 0
    End Sub

    Private Sub cmbR1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbR1.SelectedIndexChanged
        ' Show number input box if partial fixity is selected for this item
        numR1.Visible = (cmbR1.SelectedIndex > 1)
        If numR1.Visible Then numR1.Text = 0
    End Sub

    Private Sub cmbR2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbR2.SelectedIndexChanged
        ' Show number input box if partial fixity is selected for this item
        numR2.Visible = (cmbR2.SelectedIndex > 1)
        If numR2.Visible Then numR2.Text = 0
    End Sub

    Private Sub cmbR3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbR3.SelectedIndexChanged
        ' Show number input box if partial fixity is selected for this item
        numR3.Visible = (cmbR3.SelectedIndex > 1)
        If numR3.Visible Then numR3.Text = 0
    End Sub
#End Region

#End Region

#Region "Private methods"

#Region "Selected index from value"
    ''' <summary>
    ''' Reads the stored encoding back into the combo order Free, Fixed, Partial Fixity. For
    ''' example, 0 gives Free, -1 or any other negative gives Fixed, and 2500 gives Partial
    ''' Fixity.
    ''' </summary>
    Private Function SelectedIndexBy(ByVal val As Double) As Integer
        ' Description:
        '   Function returning selected index for combo boxes based on value passed

        If val = 0 Then Return 0
        If val < 0 Then Return 1
        Return 2
    End Function
#End Region

#Region "Value from form"
    ''' <summary>
    ''' Inverse of SelectedIndexBy: 0 for Free, -1 for Fixed, otherwise the converted stiffness.
    ''' A Partial Fixity stiffness of 0 is stored as 0 and reads back as Free. A negative one
    ''' reads back as Fixed.
    ''' </summary>
    Private Function ValueBy(ByVal index As Integer, ByVal value As Double) As Double
        ' Description:
        '   Function returning spring value based on index passed

        Select Case index
            Case 0 ' Free
                Return 0
            Case 1 ' Fixed
                ' The negative sentinel marks a fixed direction. It must stay below 0 for
                ' SelectedIndexBy to recognise it.
                Return -1.0#
            Case Else
                Return value
        End Select

    End Function
#End Region

#End Region

End Class

#End Region
