Imports System.Reflection

Namespace CytaBex
Friend Class AboutForm

  Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Selecting OK as the last step leaves focus on that button once all the boxes are filled.
  ''' </summary>
  Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.Icon = My.Resources.ZenleLixBridge
    Me.FillNameBox()
    Me.FillVersionBox()
    Me.FillCopyrightBox()
    Me.FillProductBox()
    Me.FillContactBox()
    Me.FillExtremeLicenseInfoBox()
    Me.OKButton.Select()
  End Sub

  ' fills name box
  Private Sub FillNameBox()
    Me.NameBox.Text = "CytaBex"
  End Sub

  'gets and fills version number box
  Private Sub FillVersionBox()
    Dim version As String = "v" & Assembly.GetExecutingAssembly().GetName().Version.ToString()
    Me.VersionBox.Text = version
  End Sub

  'formats and fills copyright box
  Private Sub FillCopyrightBox()
    Dim copyright As String = "Copyright (c) 2024 Example Engineering Software, Ltd."

    Me.ZenleLixCopyrightBox.Text = copyright
  End Sub

  'formats and fills address box
  Private Sub FillProductBox()
    ' In each format, {0} is a line break and {1} a tab, so the three lines under the header are
    ' tab-indented and the last one ends with no break.
    Dim address As String = String.Format("A product of:{0}", Environment.NewLine)
    address &= String.Format("{1}Example Engineering Software, Ltd.{0}", Environment.NewLine, vbTab)
    address &= String.Format("{1}100 Sample Street, Suite 200{0}", Environment.NewLine, vbTab)
    address &= String.Format("{1}Springfield, ST 00000", Environment.NewLine, vbTab)

    Me.ProductBox.Text = address
  End Sub

  Private Sub FillContactBox()

    ' formats contact info and puts it into the contact box
    Dim contact As String = String.Format("{1}tel: 555-010-0100  fax: 555-010-0199{0}", Environment.NewLine, vbTab)
    contact &= String.Format("{1}email: info@engineering-software.example", Environment.NewLine, vbTab)
    Me.ContactBox.Text = contact

  End Sub

  ' Gets the Extreme Library Copyright
  Private Sub FillExtremeLicenseInfoBox()
    ' These format strings have no placeholders, so the line-break argument is not used and the
    ' three pieces join into one run of text.
    Dim extremeOptConst As String = String.Format("CytaBex uses functionality provided by ", Environment.NewLine)
    extremeOptConst &= String.Format("Extreme Optimization, Copyright (c) 2003-2010 Extreme Optimization, All rights reserved. ", Environment.NewLine)
    extremeOptConst &= String.Format("Extreme Optimization is a trademark of ExoAnalytics Inc.", Environment.NewLine)
    Me.ExtremeLicenseInfoBox.Text = extremeOptConst
  End Sub

End Class
End Namespace
