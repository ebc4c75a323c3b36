' A dialog that opens a bundled PDF technical note, a web page or an about box, and closes on OK.
' The document and web handlers launch their targets through the operating system shell, catching
' any failure and reporting it in a message box.
Namespace CytaBex
Friend Class ResourcesForm

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

	End Sub

    Private Shared ReadOnly Property zenlelixWebsite() As String
        Get
            zenlelixWebsite = "https://redirects.vendor.example/website"
        End Get
    End Property

    Private Sub DocumentationShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocumentationShowButton.Click

        Try
            ' The install root is the parent of the running assembly's folder, so the Manuals
            ' folder must sit beside that folder.
            Dim installDirectory As String = System.IO.Directory.GetParent(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)).ToString()
            Dim pathToDocFile As String = installDirectory & sep & "Manuals" & sep & "Technical Notes" & sep & "S-TN-LOP-001.pdf"
            ' UseShellExecute opens the PDF in the viewer associated with its file type instead of
            ' trying to run it as a program.
            Dim pdfConverter As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(pathToDocFile) With {.UseShellExecute = True}
            Process.Start(pdfConverter)
        Catch ex As Exception
            MsgBox(String.Format("An error occurred while opening the documentation.{0}", Environment.NewLine) & "Error Message: " & ex.Message)
        End Try

    End Sub

    Private Sub WebShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebShowButton.Click

        Try
            Dim ZenleLixWebpage As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(zenlelixWebsite) With {.UseShellExecute = True}
            Process.Start(ZenleLixWebpage)
        Catch ex As Exception
            MsgBox(String.Format("An error occurred while opening the webpage.{0}", Environment.NewLine) & "Error Message: " & ex.Message)
        End Try

    End Sub

    Private Sub AboutShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutShowButton.Click

        ' Shown modelessly, so each click opens another about window.
        Dim form = New AboutForm
        form.Show()

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

        Me.Close()

    End Sub

    Private Sub ResourcesForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.ZenleLixBridge
        ' Gives OK the initial focus so Enter closes the dialog.
        Me.OKButton.Select()

    End Sub
End Class
End Namespace
