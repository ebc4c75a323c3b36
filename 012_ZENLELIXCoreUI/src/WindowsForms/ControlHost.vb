Imports System.Windows
Imports System.Windows.Forms.Integration

Namespace WindowsForms.Toolkit

    ''' <summary>
    ''' Hosts a Windows Forms control in a view. The control is created from ControlType and gets the
    ''' view's DataContext (its view model) in its Tag.
    ''' </summary>
    Public Class ControlHost
        Inherits WindowsFormsHost

        Public Shared ReadOnly ControlTypeProperty As DependencyProperty = DependencyProperty.Register("ControlType", GetType(Type), GetType(ControlHost), New PropertyMetadata(Nothing, AddressOf OnControlTypeChanged))

        Public Sub New()
            AddHandler DataContextChanged, Sub(sender As Object, e As DependencyPropertyChangedEventArgs) SetChildData()
        End Sub

        Public Property ControlType As Type
            Get
                Return CType(GetValue(ControlTypeProperty), Type)
            End Get
            Set(value As Type)
                SetValue(ControlTypeProperty, value)
            End Set
        End Property

        Private Shared Sub OnControlTypeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
            Dim host As ControlHost = CType(d, ControlHost)
            If e.NewValue Is Nothing Then
                host.Child = Nothing
            Else
                host.Child = CType(Activator.CreateInstance(CType(e.NewValue, Type)), Forms.Control)
                host.SetChildData()
            End If
        End Sub

        Private Sub SetChildData()
            If Child Is Nothing Then Exit Sub
            Child.Tag = DataContext
            If TypeOf Child Is AdvancedLocalAxesAssignControl Then CType(Child, AdvancedLocalAxesAssignControl).ViewModel = DataContext
        End Sub

    End Class

    ''' <summary>
    ''' The advanced local axes options of the Assign Advanced Local Axes view: a property grid on
    ''' the view model that the host passes in.
    ''' </summary>
    Public Class AdvancedLocalAxesAssignControl
        Inherits Forms.UserControl

        Private ReadOnly _Grid As New Forms.PropertyGrid With {.Dock = Forms.DockStyle.Fill, .ToolbarVisible = False}

        Public Sub New()
            Size = New Drawing.Size(420, 360)
            Controls.Add(_Grid)
        End Sub

        Public Property ViewModel As Object
            Get
                Return _Grid.SelectedObject
            End Get
            Set(value As Object)
                _Grid.SelectedObject = value
            End Set
        End Property

    End Class

End Namespace
