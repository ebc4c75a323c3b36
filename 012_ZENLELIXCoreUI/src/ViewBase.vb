Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Interop
Imports System.Windows.Media.Imaging

''' <summary>
''' Abstract base class of Views.
''' </summary>
Public MustInherit Class ViewBase
    Inherits Window

#Region " Fields "

    Private _ModeType As eModeType = eModeType.None
    ''' <summary>
    ''' Shared by every view; whichever view closes hands focus back to this form if it is set.
    ''' </summary>
    Public Shared MDIForm As Forms.Form
    ''' <summary>
    ''' One provider instance serves the help-topic bindings of all views.
    ''' </summary>
    Shared _HelpProvider As HelpProvider = New HelpProvider
    ''' <summary>
    ''' Read once in each view's constructor, so views created before SetWPFIcon keep no icon.
    ''' </summary>
    Private Shared WPFIcon As System.Windows.Media.ImageSource = Nothing

#End Region 'Fields

#Region " Properties "

    ''' <summary>
    ''' Controls whether the dialog is non-modal or modal.
    ''' </summary>
    ''' <remarks>By default, it is none. In the classes of views, always add "Me.ModeType = ViewBase.eModeType.Modal" 
    ''' in their constructors to make views modal.</remarks>
    Public Property ModeType() As eModeType
        Get
            Return Me._ModeType
        End Get
        Set(ByVal value As eModeType)
            Me._ModeType = value
        End Set
    End Property

    ''' <summary>
    ''' Gets a value that indicates whether the control is in design mode (that is, whether the control is currently being displayed in a designer surface).
    ''' </summary>
    ''' <value>true if the control is in design mode; otherwise, false.</value>
    Protected ReadOnly Property IsInDesignMode As Boolean
        Get
            Return DesignerProperties.GetIsInDesignMode(Me)
        End Get
    End Property

#End Region 'Properties

#Region " Methods "

    Public Sub New()
        Resources.MergedDictionaries.Add(SharedDictionaryManager.SharedDictionary)
        Background = SystemColors.ControlBrush
        ResizeMode = ResizeMode.NoResize
        ' The window sizes itself to its content here; the Loaded handler then fixes that measured
        ' size.
        SizeToContent = SizeToContent.WidthAndHeight
        WindowStartupLocation = WindowStartupLocation.CenterOwner
        ShowInTaskbar = False
        SetValue(WindowHelper.CanMinimize, False)
        SetValue(WindowHelper.CanMaximize, False)
        Icon = WPFIcon
        ' The binding path resolves against the DataContext, so the view model must expose a
        ' property with this name. Any other program name binds no help topic.
        If ZenvoTia.xProject.ProgramName = "SAP2000" Then
            Dim b As Binding = New Binding("SAP2000HelpTopic")
            SetBinding(_HelpProvider.SAP2000HelpTopicProperty, b)
        ElseIf ZenvoTia.xProject.ProgramName = "ZENLELIXBridge" Then
            Dim b As Binding = New Binding("ZENLELIXBridgeHelpTopic")
            SetBinding(_HelpProvider.ZENLELIXBridgeHelpTopicProperty, b)
        End If
    End Sub

    Private Sub ViewBase_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Min and max equal the first measured size, so the window cannot be resized. The override
        ' below runs afterwards and may relax these limits.
        MinWidth = ActualWidth
        MinHeight = ActualHeight
        MaxWidth = ActualWidth
        MaxHeight = ActualHeight
        AdditionalItemsForLoadedEvent(sender, e)
        ' Walks the logical tree only once at load, so text boxes created later or inside
        ' templates get no handler.
        EnumLogicalForTextBox(Me)
    End Sub

    Protected Overridable Sub AdditionalItemsForLoadedEvent(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub
    ''' <summary>
    ''' User Interface\Measurement Unit Field, Text entered in should stay highlighted
    '''     This function finds all the editable TextBoxes and makes them select their text
    '''     when they get the keyboard focus.
    ''' </summary>
    ''' <param name="parent">Current parent element which has TextBox children</param>
    Private Sub EnumLogicalForTextBox(ByVal parent As Object)
        ' LogicalTreeHelper can return plain content such as strings; anything that is not a
        ' DependencyObject is skipped.
        Dim element As DependencyObject = TryCast(parent, DependencyObject)
        If element IsNot Nothing Then
            If TypeOf element Is TextBox Then
                Dim textBox As TextBox = CType(element, TextBox)
                ' Read-only boxes are not hooked, so their text is not selected on focus.
                If Not textBox.IsReadOnly Then
                    AddHandler textBox.GotKeyboardFocus, AddressOf TextBoxGotKeyboardFocus
                End If
            End If
            For Each child As Object In LogicalTreeHelper.GetChildren(element)
                EnumLogicalForTextBox(child)
            Next
        End If
    End Sub
    ''' <summary>
    ''' User Interface\Measurement Unit Field, Text entered in should stay highlighted
    ''' </summary>
    ''' <param name="sender">The event source</param>
    ''' <param name="e">The event data</param>
    Protected Sub TextBoxGotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        CType(sender, TextBox).SelectAll()
    End Sub
    ''' <summary>
    ''' It will convert Icon from Forms.Form.Icon,System.Drawing.Icon to
    ''' WPF Icon which is a System.Windows.Media.ImageSource
    ''' </summary>
    Public Shared Sub SetWPFIcon(ByVal icon As System.Drawing.Icon)
        If icon IsNot Nothing Then
            ' Int32Rect.Empty converts the whole icon. A Nothing icon leaves the previous one in
            ' place.
            WPFIcon = Imaging.CreateBitmapSourceFromHIcon(icon.Handle, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        End If
    End Sub
    ''' <summary>
    ''' Edit Grid Screens, Data deletion from the table should be facilitated
    ''' </summary>
    ''' <param name="sender">The event source</param>
    ''' <param name="e">The event data</param>
    Protected Sub PreviewDataGridKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs)
        ' Delete acts only when the keyboard target is the cell itself, so Delete while typing in
        ' a cell's editor is not treated as row deletion. The type name is compared exactly, so
        ' subclasses of DataGridCell do not match.
        If TypeOf sender Is DataGrid AndAlso e.Device.Target.GetType.Name = "DataGridCell" AndAlso e.Key = Input.Key.Delete Then
            Dim dataGrid As DataGrid = CType(sender, DataGrid)
            ' e.Handled is left unset, so the grid still receives the key after the view model
            ' deletes rows.
            If TypeOf Me.DataContext Is ViewModelBase Then
                CType(Me.DataContext, ViewModelBase).DeleteDataGridRows(dataGrid)
            End If
        End If
    End Sub

    Private Sub ViewBase_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If TypeOf Me.DataContext Is ViewModelBase Then
            ' Detaches the view model's handlers when the window closes.
            CType(Me.DataContext, ViewModelBase).RemoveEventHandlers()
        End If
        If MDIForm IsNot Nothing Then
            MDIForm.Focus()
        End If
    End Sub

#End Region 'Methods

#Region " Nested types "

    ''' <summary>
    ''' A type of Dialog Box
    ''' </summary>
    Public Enum eModeType
        None
        Modal
        Modeless
    End Enum

#End Region 'Nested types

End Class
