Public Class ToolbarButton

    Private _Menu As MenuItem
    Private _Toggable As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' One-way link: the menu's ToolButton must also be set for menu clicks to update this button.
    ''' </summary>
    Public Property Menu() As MenuItem
        Get
            Return _Menu
        End Get
        Set(value As MenuItem)
            _Menu = value
        End Set
    End Property

    Public Property Toggable() As Boolean
        Get
            Return _Toggable
        End Get
        Set(value As Boolean)
            _Toggable = value
        End Set
    End Property

    Public Sub New(inText As String, inImage As Image, inOnClick As EventHandler)
        MyBase.New(inText, inImage, inOnClick)

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Flips Menu.Checked rather than copying Checked, so button and menu must start in the same
    ''' state. Setting Checked directly does not run MenuItem.OnClick, so the toggle does not bounce
    ''' back.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        If Toggable Then
            Checked = Not Checked
            If Not Menu Is Nothing Then
                Menu.Checked = Not Menu.Checked
            End If
        End If
        MyBase.OnClick(e)
    End Sub
End Class
