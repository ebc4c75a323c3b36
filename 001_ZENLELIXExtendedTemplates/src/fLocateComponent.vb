''' <summary>
''' Edits where the piping template's model is placed (mirror, scale, rotation, move: its
''' transformation) in a property grid; OK keeps the edits in LocateData.
''' </summary>
Public Class fLocateComponent
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_Grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Private m_LocateData As cObjectTransformation

    Public Sub New()
        Me.Text = "Locate Component"
        Me.ClientSize = New Size(360, 400)
        Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 36}
        btnOK.SetBounds(190, 6, 75, 24)
        btnCancel.SetBounds(275, 6, 75, 24)
        buttons.Controls.AddRange(New Control() {btnOK, btnCancel})
        Me.Controls.Add(m_Grid)
        Me.Controls.Add(buttons)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    ''' <summary>The transformation edited (its property tab is shown).</summary>
    Public Property LocateData As cObjectTransformation
        Get
            Return m_LocateData
        End Get
        Set(ByVal value As cObjectTransformation)
            m_LocateData = value
            Dim tabs = If(value Is Nothing, Nothing, value.SubPropertyObjects)
            m_Grid.SelectedObject = If(tabs IsNot Nothing AndAlso tabs.Count > 0, CObj(tabs(0)), value)
        End Set
    End Property
End Class
