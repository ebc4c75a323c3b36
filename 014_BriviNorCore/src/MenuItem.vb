Public Class MenuItem

    Private _ToolButton As ToolbarButton

    Public Property ToolButton() As ToolbarButton
        Get
            Return _ToolButton
        End Get
        Set(value As ToolbarButton)
            _ToolButton = value
        End Set
    End Property
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Public ReadOnly Property SimpleText() As String
        Get
            ' Strips every "&", so "&Save" gives "Save", and a literal "&&" loses both characters.
            Return Text.Replace("&", "")
        End Get
    End Property

    Public Sub New(inText As String, inImage As Image, inOnClick As EventHandler)
        MyBase.New(inText, inImage, inOnClick)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Toggles only when Tag is "1". The paired button is flipped rather than copied, so the two
    ''' stay in step only if they start equal.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        If Tag IsNot Nothing AndAlso Tag.ToString = "1" Then
            Checked = Not Checked
            If Not ToolButton Is Nothing Then
                ToolButton.Checked = Not ToolButton.Checked
            End If
        End If
        MyBase.OnClick(e)
    End Sub

    ''' <summary>
    ''' Tag, ToolButton and click handlers are not copied, so the clone never toggles.
    ''' </summary>
    Public Overloads Function SimpleClone() As MenuItem
        Dim outItem As New MenuItem
        outItem.Name = Name
        outItem.Text = Text
        outItem.ShortcutKeys = ShortcutKeys
        outItem.ShortcutKeyDisplayString = ShortcutKeyDisplayString
        outItem.ImageTransparentColor = ImageTransparentColor
        outItem.Image = Image
        Return outItem
    End Function
End Class
