' Builds a WPF view for a view model, makes the view model its DataContext, gives it an owner
' window and shows it modal or modeless, then closes it from OK or Cancel while recording
' ViewCancelled. Text boxes and DataGrid template columns are wired in code: the unit type,
' converter and validation rules come from attributes on a model property. A small notifying value
' object (cValueDouble, cValueString and the like) or a column-info object becomes the binding
' source, and each text box's Tag carries a TextBoxHelper that later handlers read. Pressing
' Enter, or Shift with a double-click, in a numeric box goes through the shared calculator, and
' focus moves to the button tagged IsOKButton so typed text reaches its source. A shared lock
' flag, seen through ModelIsUnlocked, drives OK availability and the enabled state of cells.
' Shared events announce unit, coordinate-system and point-picking changes, and a shown view
' subscribes to the picking events until RemoveEventHandlers detaches them.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports System.Text
Imports System.Windows.Interop
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Data
Imports System.Windows.Forms.Integration
Imports System.Windows.Input

Public MustInherit Class ViewModelBase
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' The window built by GetView in CreateView. OK, Cancel, CheckThatSourceIsUpToDate and the
    ''' point-picking handlers skip their work while it is Nothing.
    ''' </summary>
    Protected _View As ViewBase
    ''' <summary>
    ''' Backing field of ViewCancelled. It is False until OK or Cancel sets it.
    ''' </summary>
    Private _ViewCancelled As Boolean

    ''' <summary>
    ''' One lock state for the whole process: every view model and every OKCommandDelegate reads
    ''' this single field. Its default of False means the model counts as locked until something
    ''' sets it.
    ''' </summary>
    Private Shared _ModelIsUnlockedShared As Boolean

    Protected _Parent As ViewModelBase

    ''' <summary>
    ''' OKButton caches the button found by EnumVisualForOKButton. SearchedForOKButton records that
    ''' the search has already run, whether or not it found anything, and the Enter-key handlers
    ''' start a search only while it is False.
    ''' </summary>
    Protected OKButton As Button = Nothing
    Protected SearchedForOKButton As Boolean = False

    ''' <summary>
    ''' Display mode read by CreateView. NoAction makes CreateView return before building any view,
    ''' ShowModal blocks in ShowDialog, and ShowNonmodal returns right after Show. It must be set
    ''' before CreateView is called.
    ''' </summary>
    Protected _ActualViewAction As eViewAction

    'handle of the main window; it owns the views that have no owner view
    Public Shared Property WindowsFormMDIMainFormPointer() As IntPtr = IntPtr.Zero

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Gets a new view from GetView, binds it to this instance, gives it an owner and shows it in
    ''' the mode held by _ActualViewAction. Because the view's DataContext is this instance, every
    ''' relative binding inside the view resolves against this view model.
    ''' </summary>
    Protected Overridable Sub CreateView(ByVal windowEnum As ClassEnum, ByVal OwnerView As ViewBase)
        If _ActualViewAction = eViewAction.NoAction Then Exit Sub

        ' The shared CurrentObject fields point at this instance only while GetView builds the
        ' view, so code running during that construction can reach the view model creating it.
        ' They are cleared right after, so nothing built later finds this instance there.
        TextBoxBinding.CurrentObject = Me
        DataGridColumnBinding.CurrentObject = Me

        ' The base GetView returns Nothing for every value, so a derived class must override it;
        ' otherwise the DataContext assignment below fails.
        _View = GetView(windowEnum)

        TextBoxBinding.CurrentObject = Nothing
        DataGridColumnBinding.CurrentObject = Nothing

        _View.DataContext = Me

        ' An owner view keeps this window above it and closes it along with it. With no owner
        ' view, a non-zero main window handle becomes the native owner through
        ' WindowInteropHelper. With a zero handle the view has no owner at all.
        If OwnerView IsNot Nothing Then
            _View.Owner = OwnerView
        Else
            If WindowsFormMDIMainFormPointer <> IntPtr.Zero Then
                Dim helper As New WindowInteropHelper(_View)
                'Set the owner of this view to be the main window
                helper.Owner = WindowsFormMDIMainFormPointer
            End If
        End If

        ' ShowDialog blocks until the view closes, which OK and Cancel do. CreateView therefore
        ' returns only after the user has finished with a modal view, and ViewCancelled can be
        ' read right after the call.
        If _ActualViewAction = eViewAction.ShowModal Then
            _View.ModeType = ViewBase.eModeType.Modal

            _View.ShowDialog()
        ElseIf _ActualViewAction = eViewAction.ShowNonmodal Then
            _View.ModeType = ViewBase.eModeType.Modeless

            ' EnableModelessKeyboardInterop lets a modeless WPF window receive keyboard input when
            ' the message loop belongs to Windows Forms. Without it, typing and Tab may not reach
            ' controls in this window.
            ElementHost.EnableModelessKeyboardInterop(_View)
            _View.Show()
        End If

        ' These handlers are added only after the show call returns: for a modal view that is
        ' after it has closed, for a modeless view right after it opens. A shared event holds a
        ' reference to this instance until RemoveEventHandlers detaches it, and each CreateView
        ' call adds one more pair.
        AddHandler PointPickingStarted, AddressOf DisableWindow
        AddHandler PointPickingEnded, AddressOf ReenableWindow
    End Sub

    ''' <summary>
    ''' Shows the view with no owner view, so the main window handle, when it is set, becomes the
    ''' owner.
    ''' </summary>
    Protected Sub CreateView(ByVal windowEnum As ClassEnum)
        CreateView(windowEnum, Nothing)
    End Sub

    ''' <summary>
    ''' Overridable factory that maps a view enum to a new view. The base only tests Dummy1 and
    ''' Dummy2 with empty branches and returns Nothing for every value.
    ''' </summary>
    Public Overridable Function GetView(ByVal windowEnum As ClassEnum) As ViewBase
        If windowEnum.Equals(ViewEnumBase.Dummy1) Then
        ElseIf windowEnum.Equals(ViewEnumBase.Dummy2) Then
        End If

        Return Nothing
    End Function

    Public Property View() As ViewBase
        Get
            Return _View
        End Get
        Set(value As ViewBase)
            _View = Value
        End Set
    End Property

    ''' <summary>
    ''' Always the negation of the shared field, and it raises no event of its own.
    ''' </summary>
    Public Shared ReadOnly Property ModelIsLockedShared() As Boolean
        Get
            Return Not _ModelIsUnlockedShared
        End Get
    End Property

    Public Shared Property ModelIsUnlockedShared() As Boolean
        Get
            Return _ModelIsUnlockedShared
        End Get
        Set(value As Boolean)
            ' Every assignment raises the shared ModelIsLockedChanged, even when the value does
            ' not change. Instance bindings to ModelIsLocked or ModelIsUnlocked are not notified
            ' here, because this setter raises no PropertyChanged.
            _ModelIsUnlockedShared = Value
            RaiseEvent ModelIsLockedChanged()
        End Set
    End Property

    ''' <summary>
    ''' ModelIsLocked and ModelIsUnlocked are used only for binding in view models;
    ''' however, data item should use  ModelIsLockedShared and ModelIsUnlockShared (these are accessed as just ModelIsXXXXX
    ''' if Imports ZENLELIX.Core.UI.ViewModelBase is enabled) as these may be accessed from any thread;
    ''' whereas for a non-windowform app (e.g., SAP2000), the OM object lives in a different thread
    ''' than the View Model object and cannot be accessed from the View Model.
    ''' </summary>
    Public ReadOnly Property ModelIsLocked() As Boolean
        Get
            ' Read through the instance, but the value is the shared flag, so every view model
            ' gives the same answer at any moment.
            Return Not Me.ModelIsUnlockedShared
        End Get
    End Property

    ''' <summary>
    ''' ModelIsLocked and ModelIsUnlocked are used only for binding in view models;
    ''' however, data item should use  ModelIsLockedShared and ModelIsUnlockShared (these are accessed as just ModelIsXXXXX
    ''' if Imports ZENLELIX.Core.UI.ViewModelBase is enabled) as these may be accessed from any thread;
    ''' whereas for a non-windowform app (e.g., SAP2000), the OM object lives in a different thread
    ''' than the View Model object and cannot be accessed from the View Model.
    ''' </summary>
    Public ReadOnly Property ModelIsUnlocked() As Boolean
        Get
            Return Me.ModelIsUnlockedShared
        End Get
    End Property

    ''' <summary>
    ''' Each read creates a new DelegateCommand that calls this instance's handler.
    ''' SetTextBoxEnterKeyBinding reads the property once per text box, so each KeyBinding holds its
    ''' own command object.
    ''' </summary>
    Public ReadOnly Property OnEnterKeyPressedInNonnumericTextBoxCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Me.OnEnterKeyPressedInNonnumericTextBox)
        End Get
    End Property

    Public ReadOnly Property OnEnterKeyPressedInNumericTextBoxCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Me.OnEnterKeyPressedInNumericTextBox)
        End Get
    End Property

    ''' <summary>
    ''' CanExecute of this command returns the shared unlock flag at the moment a control asks. An
    ''' OK button bound to it is therefore unavailable while the model is locked.
    ''' </summary>
    Public Overridable ReadOnly Property OKCommand() As OKCommandDelegate
        Get
            Return New OKCommandDelegate(AddressOf Me.OK)
        End Get
    End Property

    ''' <summary>
    ''' Always executable, because the base DelegateCommand's CanExecute returns True.
    ''' </summary>
    Public Overridable ReadOnly Property CancelCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Me.Cancel)
        End Get
    End Property

    ''' <summary>
    ''' Both help-topic fields start at their main topic and nothing here changes them. Derived
    ''' classes change the result only by overriding the properties below.
    ''' </summary>
    Private _SAP2000HelpTopic As eSAP2000HelpTopic = eSAP2000HelpTopic.Main_Help
    Private _ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic = eZENLELIXBridgeHelpTopic.Main

    'All view models must inherit these properties; some will override them, the remainder will return Main_Help
    Public Overridable ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return _SAP2000HelpTopic
        End Get
    End Property

    Public Overridable ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return _ZENLELIXBridgeHelpTopic
        End Get
    End Property

    Public Property ViewCancelled() As Boolean
        Get
            Return _ViewCancelled
        End Get
        Set(value As Boolean)
            _ViewCancelled = Value
            ' Raises PropertyChanged on every assignment, whether or not the value changed.
            OnPropertyChanged("ViewCancelled")
        End Set
    End Property

    'used to show a list of the named colors
    Public ReadOnly Property ColorItemSource() As System.Reflection.PropertyInfo()
        Get
            ' Returns the public properties of Colors, one PropertyInfo per named color.
            ' SetDataGridComboBoxColorColumnBinding uses this as the items of its combo box, so a
            ' selected item is a PropertyInfo and its Name is the text shown.
            Return GetType(Colors).GetProperties()
        End Get
    End Property

    Public ReadOnly Property TooltipDuration() As Integer
        Get
            'the tooltips remain for 5s
            Return 5000
        End Get
    End Property

    ''' <summary>
    ''' When True, DisableWindow and ReenableWindow disable the view during point picking and then
    ''' restore it. An override returning False leaves the view usable while points are picked.
    ''' </summary>
    Public Overridable ReadOnly Property IsDisabledWhenPickingPointsOnScreen() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Raised only by the ModelIsUnlockedShared setter. Being shared, its handlers are not tied to
    ''' any one view model.
    ''' </summary>
    Public Shared Event ModelIsLockedChanged()

#Region "Set Values and Notify PropertyChanged"
    ''' <summary>
    ''' The overloads below sometimes pass a value object or a column-info object as the sender
    ''' instead of this view model.
    ''' </summary>
    Public Event PropertyChanged(ByVal s As Object, ByVal e As PropertyChangedEventArgs) _
        Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Nothing is an allowed name here. A PropertyChangedEventArgs with a null name is taken by WPF
    ''' bindings as a change of every property on the source.
    ''' </summary>
    Protected Sub OnPropertyChanged(Optional ByVal propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises three notifications on this view model's event with the value object as sender. The
    ''' property names UnitsType, UnitsText and Value are taken by cReflectionHelper from lambdas on
    ''' cValueDouble. A cValueInteger or cValueString passed in is announced under those same names,
    ''' which they share.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal oneValueClass As cValueBase)
        'this is also used to update when the numeric unit type or text unit type or corresponding converter/valuerule has changed
        RaiseEvent PropertyChanged(oneValueClass, New PropertyChangedEventArgs(cReflectionHelper.GetPropertyName(Of cValueDouble, cDisplayUnit.eType)(Function(obj As cValueDouble) obj.UnitsType)))
        RaiseEvent PropertyChanged(oneValueClass, New PropertyChangedEventArgs(cReflectionHelper.GetPropertyName(Of cValueDouble, String)(Function(obj As cValueDouble) obj.UnitsText)))
        RaiseEvent PropertyChanged(oneValueClass, New PropertyChangedEventArgs(cReflectionHelper.GetPropertyName(Of cValueDouble, Double)(Function(obj As cValueDouble) obj.Value)))
    End Sub

    ''' <summary>
    ''' Raises five notifications with the column-info object as sender: UnitsType, UnitsText,
    ''' HeaderText, HeaderTextWithUnits and HeaderTextWithUnitsShowUnitless. The header templates
    ''' built in this class copy HeaderTextWithUnits as a fixed value, so these notices do not
    ''' change a template that has already been built.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal oneDataGridColumnInfo As cDataGridColumnInfo)
        'this is also used to update when the unit type or the header text has changed
        RaiseEvent PropertyChanged(oneDataGridColumnInfo, New PropertyChangedEventArgs(cReflectionHelper.GetPropertyName(Of cDataGridColumnInfo, cDisplayUnit.eType)(Function(obj As cDataGridColumnInfo) obj.UnitsType)))
        RaiseEvent PropertyChanged(oneDataGridColumnInfo, New PropertyChangedEventArgs(cReflectionHelper.GetPropertyName(Of cDataGridColumnInfo, String)(Function(obj As cDataGridColumnInfo) obj.UnitsText)))
        RaiseEvent PropertyChanged(oneDataGridColumnInfo, New PropertyChangedEventArgs(cReflectionHelper.GetPropertyName(Of cDataGridColumnInfo, String)(Function(obj As cDataGridColumnInfo) obj.HeaderText)))
        RaiseEvent PropertyChanged(oneDataGridColumnInfo, New PropertyChangedEventArgs(cReflectionHelper.GetPropertyName(Of cDataGridColumnInfo, String)(Function(obj As cDataGridColumnInfo) obj.HeaderTextWithUnits)))
        RaiseEvent PropertyChanged(oneDataGridColumnInfo, New PropertyChangedEventArgs(cReflectionHelper.GetPropertyName(Of cDataGridColumnInfo, String)(Function(obj As cDataGridColumnInfo) obj.HeaderTextWithUnitsShowUnitless)))
    End Sub

    ''' <summary>
    ''' Forwards the name that cReflectionHelper extracts from the lambda to the string overload.
    ''' </summary>
    Protected Sub OnPropertyChanged(Of T, TProperty)(ByVal propertyExpression As System.Linq.Expressions.Expression(Of Func(Of T, TProperty)))
        'the property is named by a lambda, for example Function(obj As MyViewModel) obj.MyProperty
        OnPropertyChanged(cReflectionHelper.GetPropertyName(propertyExpression))
    End Sub

    Protected Sub OnPropertyChanged(Of TProperty)(ByVal propertyExpression As System.Linq.Expressions.Expression(Of Func(Of TProperty)))
        'the property is named by a lambda without parameter, for example Function() MyProperty
        OnPropertyChanged(cReflectionHelper.GetPropertyName(propertyExpression))
    End Sub

    ''' <summary>
    ''' Stores the value and notifies only when Object.Equals reports a change, then returns whether
    ''' it did. Example: with the field at 3, SetProperty(field, 5, "Count") stores 5, raises Count
    ''' and returns True; a second call with 5 returns False and raises nothing. The name is not
    ''' filled in automatically, so omitting it raises a change with a null name.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef field As T, ByVal value As T, Optional ByVal propertyName As String = Nothing) As Boolean
        If Object.Equals(field, value) Then Return False
        field = value
        OnPropertyChanged(propertyName)
        Return True
    End Function

#End Region

#Region "User Actions (OK/Cancel/CTRL+C/etc.)"
    ''' <summary>
    ''' Overridable default display mode, which is modal.
    ''' </summary>
    Protected Overridable Function DefaultViewAction() As eViewAction
        Return eViewAction.ShowModal
    End Function

    ''' <summary>
    ''' ViewCancelled is set before Close, so Closing and Closed handlers and the code after
    ''' ShowDialog all see the final value. With no view, only the flag changes.
    ''' </summary>
    Protected Overridable Sub OK()
        ViewCancelled = False
        If Not _View Is Nothing Then _View.Close()
    End Sub

    ''' <summary>
    ''' Runs the CheckMyLicense callback first. If that callback throws, the view stays open and
    ''' ViewCancelled keeps its previous value.
    ''' </summary>
    Public Overridable Sub Cancel()
        CoreCallBackDefinitions.CheckMyLicense.Invoke()

        ViewCancelled = True
        If Not _View Is Nothing Then _View.Close()
    End Sub
#End Region

#Region "Color Utility Functions"
    ''' <summary>
    ''' Linear search of the named colors for one whose Color equals the argument, alpha included.
    ''' It returns the first match, or Nothing when no name matches. Where two names share a value,
    ''' such as Aqua and Cyan, whichever one GetProperties lists first is returned.
    ''' </summary>
    Public Shared Function GetPropertyInfoFromColor(ByVal color As System.Windows.Media.Color) As System.Reflection.PropertyInfo
        For Each colorItem As System.Reflection.PropertyInfo In GetType(Colors).GetProperties(System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
            If CType(colorItem.GetValue(Nothing, Nothing), Windows.Media.Color) = color Then
                Return colorItem
            End If
        Next

        Return Nothing
    End Function

    Public Shared Function GetColorFromInteger(ByVal myInteger As Integer) As System.Windows.Media.Color
        ' The integer is the OLE form &H00BBGGRR that GetIntegerFromColor stores. BitConverter
        ' follows the machine byte order, little-endian on Windows. For example, &H302010 gives
        ' R=&H10, G=&H20, B=&H30, opaque.
        Dim colorBytes As Byte() = BitConverter.GetBytes(myInteger)
        Return System.Windows.Media.Color.FromRgb(colorBytes(0), colorBytes(1), colorBytes(2))
    End Function

    Public Shared Function GetIntegerFromColor(ByVal myColor As System.Windows.Media.Color) As Integer
        ' ToOle returns the OLE form &H00BBGGRR and drops alpha. R=&H10, G=&H20, B=&H30 gives
        ' &H302010, which GetColorFromInteger reads back as the same color.
        Return System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(myColor.A, myColor.R, myColor.G, myColor.B))
    End Function
#End Region

#Region "Validate View"
    ''' <summary>
    ''' Runs the CheckMyLicense callback, then asks the Validation helper whether the view is valid.
    ''' On failure it shows the overridable validation message and returns False, which lets the
    ''' caller keep the view open. The ByRef view is never reassigned.
    ''' </summary>
    Protected Function ValidateView(ByRef view As ViewBase) As Boolean
        CoreCallBackDefinitions.CheckMyLicense.Invoke()

        If Not Validation.IsValid(view) Then
            ShowViewValidationErrorMessage()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Overridable so a view model can show its own message. The base shows the OK-only text box
    ''' validation message.
    ''' </summary>
    Protected Overridable Sub ShowViewValidationErrorMessage()
        Validation.ShowValidationErrorMessageForTextBoxOKOnly()
    End Sub
#End Region

#Region "Enter Key Pressed In TextBox"
    ''' <summary>
    ''' Handles Enter in a non-numeric text box. The EnterKeyPressedInTextBox registry is keyed by
    ''' the full name of this view model's runtime type, and without an entry nothing happens.
    ''' Otherwise the OK button is located once and then focused.
    ''' </summary>
    Private Sub OnEnterKeyPressedInNonnumericTextBox()
        Dim key As String = Me.GetType.ToString()

        If EnterKeyPressedInTextBox.currentTextBoxList.ContainsKey(key) Then
            If SearchedForOKButton = False Then
                EnumVisualForOKButton(Me._View)

            End If

            'move focus from TextBox to OK Button; required to push change from TextBox
            If Not OKButton Is Nothing AndAlso OKButton.Focusable AndAlso OKButton.IsEnabled Then OKButton.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Handles Enter in a numeric text box. Empty or plain numeric text moves focus to the OK
    ''' button at once. Other text, such as a value with a unit mark, goes through the calculator's
    ''' unit reading and CheckNum, and only text that CheckNum rejects ends with the same focus
    ''' move.
    ''' </summary>
    Private Sub OnEnterKeyPressedInNumericTextBox()
        Dim key As String = Me.GetType.ToString()

        If EnterKeyPressedInTextBox.currentTextBoxList.ContainsKey(key) Then
            Dim isInvalid As Boolean = False
            Dim currentTextBox As TextBox = EnterKeyPressedInTextBox.currentTextBoxList(key)
            ' Trimmed, so a box holding only spaces counts as cleared. For example, three spaces
            ' become an empty string and take the first branch.
            Dim newValue As String = currentTextBox.Text.Trim

            'if the user cleared a numeric TextBox
            If newValue = "" OrElse IsNumeric(newValue) Then
                'as the TextBox is cleared, the binding will occur and an exception will be thrown in the valuerule
                isInvalid = True
            Else
                ' UNDEFINED remains when the Tag holds no TextBoxHelper, and then isQuantity below
                ' is False.
                Dim unitType As cDisplayUnit.eType = cDisplayUnit.eType.UNDEFINED
                Try
                    If currentTextBox.Tag IsNot Nothing AndAlso TypeOf currentTextBox.Tag Is TextBoxHelper Then
                        'if the value is invalid, as newValue is just a string, it has no units, and the value would be interpreted in
                        'the present force/length/temperature units
                        unitType = CType(currentTextBox.Tag, TextBoxHelper).UnitsType
                    End If
                Catch ex As Exception
                    unitType = cDisplayUnit.eType.UNDEFINED
                End Try

                'if the user did not enter a numeric value
                'they could have entered something like 5' (i.e., 5 feet)
                xApplication.Calculator.GettingUnitsOnly = True 'get units only
                fFormBaseZero.FormCancelled = True     'may change back to false later

                ' SkipShiftKeyDownCheck is True, so Shift need not be held. With GettingUnitsOnly
                ' set the calculator is not shown, and with FormCancelled set the text box is not
                ' rewritten. The call therefore only copies the display-unit settings for the
                ' box's unit type into the calculator settings. For a text unit type it returns
                ' before doing even that.
                ShowCalculatorForTextBox(currentTextBox, True)

                ' Reset straight away, so a later Shift and double-click shows the calculator
                ' again.
                xApplication.Calculator.GettingUnitsOnly = False 'get value

                Dim isQuantity As Boolean = unitType = cDisplayUnit.eType.QUANTITY
                Dim outFlag As Boolean = False
                ' CheckNum judges newValue, and is told whether the box holds a QUANTITY.
                Dim isValid As Boolean = cDisplayUnit.CheckNum(newValue, isQuantity, outFlag)
                If isValid Then
                    'change currentTextBox.Text does not push change to binding source; nothing else is done here
                    currentTextBox.Text = newValue
                Else
                    isInvalid = True
                End If
            End If

            ' Here isInvalid means the focus must move. It covers the empty, numeric and rejected
            ' cases above, while text that CheckNum accepts leaves the focus in the box.
            If isInvalid Then
                'if the view has not been searched already for the OK button
                If SearchedForOKButton = False Then
                    EnumVisualForOKButton(Me._View)

                End If

                'move focus from TextBox to OK Button; required to push change from TextBox
                If Not OKButton Is Nothing AndAlso OKButton.Focusable AndAlso OKButton.IsEnabled Then OKButton.Focus()
            End If
        End If
    End Sub

    'move focus from TextBox to OK Button; required to push change from TextBox
    Public Function EnumVisualForOKButton(ByVal myVisual As Visual) As Boolean
        ' Depth-first, pre-order search of the visual children for a Button whose Tag, read as a
        ' string, equals IsOKButton ignoring case. The first match is cached in OKButton and True
        ' is returned up through every level of recursion. Only realized visuals are seen, so a
        ' button whose template is not applied yet is not found, and the flag set here keeps the
        ' Enter handlers from searching again.
        SearchedForOKButton = True
        For count = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim oneVisual As Visual = VisualTreeHelper.GetChild(myVisual, count)
            If TypeOf oneVisual Is Button Then
                Dim myButton As Button = CType(oneVisual, Button)
                If Not myButton.Tag Is Nothing AndAlso StrComp(CStr(myButton.Tag), "IsOKButton", CompareMethod.Text) = 0 Then
                    OKButton = myButton

                    Return True
                End If
            End If

            If EnumVisualForOKButton(oneVisual) Then Return True
        Next

        Return False
    End Function

#End Region

#Region "Visual Tree Searching Subroutines"
    ''' <summary>
    ''' Same depth-first search for a Button whose Tag equals myTag, compared case-insensitively.
    ''' The result comes back through myButton, which keeps its incoming value when nothing matches.
    ''' </summary>
    Public Function EnumVisualForButton(ByVal myVisual As Visual, ByVal myTag As String, ByRef myButton As Button) As Boolean
        For count = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim oneVisual As Visual = VisualTreeHelper.GetChild(myVisual, count)
            If TypeOf oneVisual Is Button Then
                Dim theButton As Button = CType(oneVisual, Button)
                If Not theButton.Tag Is Nothing AndAlso StrComp(CType(theButton.Tag, String), myTag, CompareMethod.Text) = 0 Then
                    myButton = theButton

                    Return True
                End If
            End If

            If EnumVisualForButton(oneVisual, myTag, myButton) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns the first ListBox met depth-first. The search does not look inside the ListBox it
    ''' finds.
    ''' </summary>
    Public Function EnumVisualForListBox(ByVal myVisual As Visual, ByRef myListBox As ListBox) As Boolean
        For count = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim oneVisual As Visual = VisualTreeHelper.GetChild(myVisual, count)
            If TypeOf oneVisual Is ListBox Then
                myListBox = CType(oneVisual, ListBox)

                Return True
            End If

            If EnumVisualForListBox(oneVisual, myListBox) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Named variant. myListBox is assigned every ListBox visited, matching or not, and the search
    ''' continues into the ones that do not match. After a False result myListBox holds the last
    ''' ListBox visited, or its incoming value if there was none, so only the return value tells
    ''' success. StrCompX decides whether the names match.
    ''' </summary>
    Public Function EnumVisualForListBox(ByVal myVisual As Visual, ByVal listBoxName As String, ByRef myListBox As ListBox) As Boolean
        For count = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim oneVisual As Visual = VisualTreeHelper.GetChild(myVisual, count)
            If TypeOf oneVisual Is ListBox Then
                myListBox = CType(oneVisual, ListBox)

                If (StrCompX(myListBox.Name, listBoxName)) Then
                    Return True
                End If
            End If

            If EnumVisualForListBox(oneVisual, listBoxName, myListBox) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns the first Canvas met depth-first through myCanvas, without searching inside it.
    ''' </summary>
    Public Function EnumVisualForCanvas(ByVal myVisual As Visual, ByRef myCanvas As Canvas) As Boolean
        For count = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim oneVisual As Visual = VisualTreeHelper.GetChild(myVisual, count)
            If TypeOf oneVisual Is Canvas Then
                myCanvas = CType(oneVisual, Canvas)

                Return True
            End If

            If EnumVisualForCanvas(oneVisual, myCanvas) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Works like the named ListBox search: myCanvas is overwritten at every Canvas visited, so
    ''' only a True result means it holds the named one.
    ''' </summary>
    Public Function EnumVisualForCanvas(ByVal myVisual As Visual, ByVal canvasName As String, ByRef myCanvas As Canvas) As Boolean
        For count = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim oneVisual As Visual = VisualTreeHelper.GetChild(myVisual, count)
            If TypeOf oneVisual Is Canvas Then
                myCanvas = CType(oneVisual, Canvas)

                If (StrCompX(myCanvas.Name, canvasName)) Then
                    Return True
                End If
            End If

            If EnumVisualForCanvas(oneVisual, canvasName, myCanvas) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns the first TabControl met depth-first. Tab controls nested inside it are never
    ''' reached.
    ''' </summary>
    Public Function EnumVisualForTabControl(ByVal myVisual As Visual, ByRef myTabControl As TabControl) As Boolean
        For count = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim oneVisual As Visual = VisualTreeHelper.GetChild(myVisual, count)
            If TypeOf oneVisual Is TabControl Then
                myTabControl = CType(oneVisual, TabControl)

                Return True
            End If

            If EnumVisualForTabControl(oneVisual, myTabControl) Then Return True
        Next

        Return False
    End Function

#End Region

#Region "Duplicate Names"
    ''' <summary>
    ''' Reports whether any name occurs more than once, comparing with StrComp in text mode so case
    ''' is ignored. By default it also lists the duplicates in a message box. nameList is sorted in
    ''' place, so the caller's order is lost. A list with fewer than two names returns False before
    ''' any sorting.
    ''' </summary>
    Public Shared Function IsDuplicateNames(ByVal nameList As List(Of String), Optional ByVal showMessage As Boolean = True) As Boolean
        Dim duplicateNamesDict As New Dictionary(Of String, Integer)

        'if there are fewer that two entries in the list,
        'there will be no duplicates
        If nameList.Count < 2 Then Return False

        'the list is not sorted initially
        'by initially sorting according to name, all duplicates will be grouped
        'together and a simple search will find all duplicates
        nameList.Sort()

        ' Walks the sorted list, keeping the current name and how many extra copies follow it.
        ' Example: B, A, B, B sorts to A, B, B, B. A closes with 0, then B reaches 2 and is stored
        ' after the loop as B with 2, so the message says 2 duplicates exist, counting copies
        ' beyond the first.
        Dim duplicateName As String = nameList.Item(0)
        Dim duplicateCount As Integer = 0

        For count = 1 To nameList.Count - 1
            If StrComp(duplicateName, nameList.Item(count), CompareMethod.Text) = 0 Then
                'if this is a subsequent duplicate
                duplicateCount += 1
            Else
                'if this is not a duplicate or is a new (later) duplicate set
                If duplicateCount > 0 Then
                    'if the last newName had duplicates
                    'the case duplicateCount = 0 occurs 
                    'if this is the first appearance of a newName and it is not a duplicate
                    '(the previous name was different)
                    duplicateNamesDict.Add(duplicateName, duplicateCount)
                End If

                'initialize for next iteration
                duplicateName = nameList.Item(count)
                duplicateCount = 0
            End If
        Next

        ' The last group has no following name to close it, so it is stored here.
        If duplicateCount > 0 Then
            duplicateNamesDict.Add(duplicateName, duplicateCount)
        End If

        ' Returns True whether or not the message is shown. Each duplicated name is indented five
        ' spaces with its extra-copy count, and the singular wording is used for exactly one copy.
        If duplicateNamesDict.Count > 0 Then
            If showMessage Then
                'Put duplicate names and counts into sb (string builder)
                Dim sb As New StringBuilder

                sb.Append("The following duplicate names exist and must be corrected")
                sb.Append(":")
                sb.Append(vbLf & vbLf)

                ' Keys(count) and Values(count) index the dictionary's collections by position,
                ' and both enumerate in the same order, so each name is paired with its own count.
                For count = 0 To duplicateNamesDict.Count - 1
                    sb.Append(Space(5))
                    sb.Append(duplicateNamesDict.Keys(count))
                    sb.Append(Space(3))
                    sb.Append("(")

                    Dim nDuplicates As Integer = duplicateNamesDict.Values(count)
                    sb.Append(CStr(nDuplicates) & Space(1))

                    If nDuplicates = 1 Then
                        sb.Append("duplicate exists")
                    Else
                        sb.Append("duplicates exist")
                    End If

                    sb.Append(")")
                    sb.Append(vbLf)
                Next

                MsgBox(sb.ToString, MsgBoxStyle.OkOnly)
            End If

            Return True
        End If

        Return False
    End Function
#End Region

#Region "Calculator and TextBox"
    ''' <summary>
    ''' Opens the shared calculator for a text box, preloaded with its number and the display units
    ''' of its unit type, and writes the result back when the calculator ends with OK. It returns
    ''' False and does nothing when Shift is up and the check is not skipped, when reading the Tag
    ''' throws, or when the unit type is a text type. Otherwise it returns True, even after a
    ''' cancel.
    ''' </summary>
    Public Shared Function ShowCalculatorForTextBox(ByRef myTextBox As TextBox, Optional ByVal SkipShiftKeyDownCheck As Boolean = False) As Boolean
        Dim unitType As cDisplayUnit.eType

        If Not SkipShiftKeyDownCheck AndAlso Not My.Computer.Keyboard.ShiftKeyDown Then Return False

        Try
            If myTextBox.Tag IsNot Nothing AndAlso TypeOf myTextBox.Tag Is TextBoxHelper Then
                unitType = CType(myTextBox.Tag, TextBoxHelper).UnitsType
            End If
        Catch ex As Exception
            Return False
        End Try

        ' A Tag without a TextBoxHelper leaves unitType at the enum's default value, which is
        ' tested here like any other.
        If cDisplayUnit.UnitsTypeIsText(unitType) Then Return False

        Try
            ' Text that CDblX cannot convert starts the calculator at 0.
            xApplication.Calculator.Settings.CalculatorInput = xMath.CDblX(myTextBox.Text)
        Catch ex As Exception
            xApplication.Calculator.Settings.CalculatorInput = 0.0
        End Try
        xApplication.Calculator.Settings.CalculatorUnitType = unitType

        ' Copies the length, force and temperature units and the special length unit of the
        ' current display set for this unit type, so the calculator settings match what the box
        ' displays. xApplication.ObjectModel must be a cModel, or these casts fail.
        xApplication.Calculator.Settings.DBInteractiveColumnUnits.Length = CType(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(unitType).Length
        xApplication.Calculator.Settings.DBInteractiveColumnUnits.Force = CType(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(unitType).Force
        xApplication.Calculator.Settings.DBInteractiveColumnUnits.Temperature = CType(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(unitType).Temperature
        xApplication.Calculator.Settings.LengthUnitSpecial = CType(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(unitType).LengthUnitSpecial

        'the calculator is not shown when only the units are being read
        If Not xApplication.Calculator.GettingUnitsOnly Then xApplication.Calculator.ShowCalculator()

        'if the user pressed OK in the calculator; a quantity must be rounded to an integer
        If Not fFormBaseZero.FormCancelled Then

            Dim TempCalculatorResult As Double

            ' A quantity result, for example 4.6, is read back as a double, passed through
            ' xMath.SetDoubleToInt32 and stored again as that integer's text before it reaches the
            ' box.
            If unitType = cDisplayUnit.eType.QUANTITY Then
                TempCalculatorResult = xMath.CDblX(xApplication.Calculator.Settings.CalculatorResult)
                xApplication.Calculator.Settings.CalculatorResult = CStr(xMath.SetDoubleToInt32(TempCalculatorResult))
            End If

            ' Setting Text does not write to the binding source. That happens when the box loses
            ' focus, or when CheckThatSourceIsUpToDate finds the text differs from the last value
            ' the binding set.
            myTextBox.Text = xApplication.Calculator.Settings.CalculatorResult
            'put the cursor at the beginning of the text box
            myTextBox.SelectionStart = 0
            myTextBox.SelectionLength = 0
        End If

        Return True
    End Function
#End Region

#Region "Delete DataGrid Rows (overridden)"
    ''' <summary>
    ''' Empty in the base, so calling it does nothing unless a derived class overrides it.
    ''' </summary>
    Public Overridable Sub DeleteDataGridRows(ByVal oneDataGrid As DataGrid)
    End Sub
#End Region

#Region "RaiseEvent"
    ''' <summary>
    ''' Shared events for application-wide changes that any instance can subscribe to.
    ''' PointPickingStarted and PointPickingEnded are the ones CreateView hooks to disable and
    ''' restore its view.
    ''' </summary>
    Public Shared Event UnitsChanged()
    Public Shared Event PresentCoordSystemChanged()
    Public Shared Event PointPickingStarted()
    Public Shared Event PointPickingEnded()

    ''' <summary>
    ''' VB allows RaiseEvent only inside the declaring class, so these shared methods are how other
    ''' code fires the events. With no subscribers, RaiseEvent does nothing.
    ''' </summary>
    Public Shared Sub RaiseUnitsChangedEvent()
        RaiseEvent UnitsChanged()
    End Sub

    Public Shared Sub RaisePresentCoordSystemChangedEvent()
        RaiseEvent PresentCoordSystemChanged()
    End Sub

    Public Shared Sub RaisePointPickingStartedEvent()
        RaiseEvent PointPickingStarted()
    End Sub

    Public Shared Sub RaisePointPickingEndedEvent()
        RaiseEvent PointPickingEnded()
    End Sub
#End Region

#Region "Get Attributes By Reflection"
    ''' <summary>
    ''' Finds a UnitTypeAttribute on the named property through TypeDescriptor, so attributes
    ''' supplied by type descriptor providers count too. It returns the first such attribute's unit
    ''' type, or NONE when the property does not exist or carries none. Type.GetProperty throws when
    ''' more than one property has that name.
    ''' </summary>
    Public Function GetUnitType(ByVal myType As Type, ByVal propertyName As String) As cDisplayUnit.eType
        Dim retVal As cDisplayUnit.eType = cDisplayUnit.eType.NONE
        Dim pi As System.Reflection.PropertyInfo = myType.GetProperty(propertyName)
        If pi IsNot Nothing Then
            Dim pds As PropertyDescriptorCollection = TypeDescriptor.GetProperties(myType)
            Dim pd As PropertyDescriptor = pds(pi.Name)
            If pd IsNot Nothing Then
                For Each objAttributes As Attribute In pd.Attributes
                    Dim unitTypeAttribute As UnitTypeAttribute = TryCast(objAttributes, UnitTypeAttribute)
                    If unitTypeAttribute IsNot Nothing Then
                        retVal = unitTypeAttribute.UnitType
                        Exit For
                    End If
                Next
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Same lookup for MultiValueConverterAttribute, returning Nothing when there is none. The type
    ''' it names may be a single-value or a multi-value converter, and CompleteTextBoxBinding picks
    ''' the binding kind from that.
    ''' </summary>
    Public Function GetConverterType(ByVal myType As Type, ByVal propertyName As String) As Type
        Dim retVal As Type = Nothing
        Dim pi As System.Reflection.PropertyInfo = myType.GetProperty(propertyName)
        If pi IsNot Nothing Then
            Dim pds As PropertyDescriptorCollection = TypeDescriptor.GetProperties(myType)
            Dim pd As PropertyDescriptor = pds(pi.Name)
            If pd IsNot Nothing Then
                For Each objAttributes As Attribute In pd.Attributes
                    Dim converterAttribute As MultiValueConverterAttribute = TryCast(objAttributes, MultiValueConverterAttribute)
                    If converterAttribute IsNot Nothing Then
                        retVal = converterAttribute.ConverterType
                        Exit For
                    End If
                Next
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Returns a new list every time. It is empty when the property has no ValidationAttribute or
    ''' that attribute's type list is Nothing. Only the first ValidationAttribute found is copied,
    ''' in its own order, and that becomes the order in which the rules are added to bindings.
    ''' </summary>
    Public Function GetValidationRuleTypeList(ByVal myType As Type, ByVal propertyName As String) As List(Of Type)
        Dim retVal As New List(Of Type)
        Dim pi As System.Reflection.PropertyInfo = myType.GetProperty(propertyName)
        If pi IsNot Nothing Then
            Dim pds As PropertyDescriptorCollection = TypeDescriptor.GetProperties(myType)
            Dim pd As PropertyDescriptor = pds(pi.Name)
            If pd IsNot Nothing Then
                For Each objAttributes As Attribute In pd.Attributes
                    Dim validationRulesAttribute As ValidationAttribute = TryCast(objAttributes, ValidationAttribute)
                    If validationRulesAttribute IsNot Nothing Then
                        Dim validationRuleTypes As List(Of Type) = validationRulesAttribute.ValidationRuleTypes
                        If validationRuleTypes Is Nothing Then Exit For
                        For eleCount As Integer = 0 To validationRuleTypes.Count - 1
                            retVal.Add(validationRuleTypes(eleCount))
                        Next

                        Exit For
                    End If
                Next
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Fills all three outputs and always returns True. The unit-type defaults callers set before
    ''' the call are always replaced: a property without UnitTypeAttribute ends up NONE, not
    ''' UNITLESS or QUANTITY.
    ''' </summary>
    Private Function GetDataFromAttributes(ByVal itemType As Type, ByVal itemPropertyName As String, ByRef itemUnitsType As cDisplayUnit.eType, ByRef converterType As Type, ByRef validationRulesTypeList As List(Of Type)) As Boolean
        itemUnitsType = GetUnitType(itemType, itemPropertyName)
        converterType = GetConverterType(itemType, itemPropertyName)
        validationRulesTypeList = GetValidationRuleTypeList(itemType, itemPropertyName)

        Return True
    End Function

    ''' <summary>
    ''' Creates an instance through the public parameterless constructor, and Nothing gives Nothing.
    ''' Any failure, such as a missing constructor, is rethrown as a new plain Exception.
    ''' </summary>
    Public Shared Function GetNewObject(ByVal myType As Type) As Object
        If myType IsNot Nothing Then
            Try
                Return Activator.CreateInstance(myType)
            Catch ex As Exception
                Throw New Exception
            End Try
        End If

        Return Nothing
    End Function
#End Region

#Region "Set TextBox (overridden)"
    ''' <summary>
    ''' Overridable entry point for a single text box. The base binds nothing and returns False.
    ''' </summary>
    Public Overridable Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        Return False
    End Function
#End Region

#Region "Set TextBox Base (numeric)"
    ''' <summary>
    ''' Wires a text box to a double. It reads the attributes of itemType's itemPropertyName and
    ''' stores a TextBoxHelper in Tag for the Enter, double-click and source-check code. It then
    ''' adds the calculator double-click and the numeric Enter command, and creates a cValueDouble
    ''' handed back through bindingSource with Text bound to its Value. Each call adds another
    ''' handler and key binding, so call it once per text box.
    ''' </summary>
    Protected Function SetTextBoxDouble(ByRef oneTextBox As TextBox, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByVal itemValue As Double, ByRef bindingSource As cValueDouble) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.UNITLESS
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        oneTextBox.Tag = New TextBoxHelper(Me, propertyName, itemType, itemPropertyName, itemUnitsType)
        AddHandler oneTextBox.MouseDoubleClick, AddressOf TextBoxDoubleClick

        If Not SetTextBoxEnterKeyBinding(oneTextBox, True) Then Return False

        bindingSource = New cValueDouble(itemValue, itemUnitsType)

        Return CompleteTextBoxBinding(oneTextBox, bindingSource, converterType, validationRulesTypeList)
    End Function

    ''' <summary>
    ''' Same wiring for an integer held in a cValueInteger. The QUANTITY default set here is
    ''' replaced by whatever the attributes give.
    ''' </summary>
    Protected Function SetTextBoxInteger(ByRef oneTextBox As TextBox, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByVal itemValue As Integer, ByRef bindingSource As cValueInteger) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.QUANTITY
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        oneTextBox.Tag = New TextBoxHelper(Me, propertyName, itemType, itemPropertyName, itemUnitsType)
        AddHandler oneTextBox.MouseDoubleClick, AddressOf TextBoxDoubleClick

        If Not SetTextBoxEnterKeyBinding(oneTextBox, True) Then Return False

        bindingSource = New cValueInteger(itemValue, itemUnitsType)

        Return CompleteTextBoxBinding(oneTextBox, bindingSource, converterType, validationRulesTypeList)
    End Function
#End Region

#Region "Set TextBox (string; non-numeric)"
    ''' <summary>
    ''' String version: there is no double-click handler, so the calculator never opens from this
    ''' box. Enter uses the non-numeric command, which only moves focus to the OK button.
    ''' </summary>
    Protected Function SetTextBoxString(ByRef oneTextBox As TextBox, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByVal itemValue As String, ByRef bindingSource As cValueString) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NONE
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        oneTextBox.Tag = New TextBoxHelper(Me, propertyName, itemType, itemPropertyName, itemUnitsType)

        If Not SetTextBoxEnterKeyBinding(oneTextBox, False) Then Return False

        bindingSource = New cValueString(itemValue, itemUnitsType)

        Return CompleteTextBoxBinding(oneTextBox, bindingSource, converterType, validationRulesTypeList)
    End Function
#End Region

#Region "Set TextBox (indexed double arrays)"
    ''' <summary>
    ''' Indexed-array version. The text box shows the element at Index, which starts at minIndex.
    ''' minIndex and maxIndex must be valid indexes of itemValue, because Value indexes the array
    ''' directly.
    ''' </summary>
    Protected Function SetTextBoxIndexedDoubleArray(ByRef oneTextBox As TextBox, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByVal itemValue As Double(), ByRef bindingSource As cValueIndexedDoubleArray, ByVal minIndex As Integer, ByVal maxIndex As Integer) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.UNITLESS
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        oneTextBox.Tag = New TextBoxHelper(Me, propertyName, itemType, itemPropertyName, itemUnitsType)
        AddHandler oneTextBox.MouseDoubleClick, AddressOf TextBoxDoubleClick

        If Not SetTextBoxEnterKeyBinding(oneTextBox, True) Then Return False

        bindingSource = New cValueIndexedDoubleArray(itemValue, itemUnitsType, minIndex, maxIndex)

        Return CompleteTextBoxBinding(oneTextBox, bindingSource, converterType, validationRulesTypeList)
    End Function
#End Region

#Region "Complete TextBox Binding"
    ''' <summary>
    ''' A converter implementing IMultiValueConverter gets a MultiBinding over Value and UnitsType.
    ''' Any other converter, or none, gets a single Binding on Value, and there the converter is
    ''' cast to IValueConverter. A converter type must therefore implement one of the two
    ''' interfaces.
    ''' </summary>
    Private Function CompleteTextBoxBinding(ByRef oneTextBox As TextBox, ByVal bindingSource As cValueBase, ByVal converterType As Type, ByVal validationRulesTypeList As List(Of Type)) As Boolean
        If converterType IsNot Nothing AndAlso converterType.GetInterfaces.Contains(GetType(System.Windows.Data.IMultiValueConverter)) Then
            Return SetTextBoxWithMultiBinding(oneTextBox, bindingSource, converterType, validationRulesTypeList)
        Else
            Return SetTextBoxWithSingleBinding(oneTextBox, bindingSource, converterType, validationRulesTypeList)
        End If
    End Function

    Private Function SetTextBoxWithSingleBinding(ByRef oneTextBox As TextBox, ByVal bindingSource As cValueBase, ByVal converterType As Type, ByVal validationRulesTypeList As List(Of Type)) As Boolean
        ' Path Value is resolved on the value object set as Source, not on the DataContext. Each
        ' binding gets its own new converter and rule instances.
        Dim singleBinding As New Binding("Value")
        singleBinding.Source = bindingSource
        If converterType IsNot Nothing Then singleBinding.Converter = CType(GetNewObject(converterType), IValueConverter)

        If validationRulesTypeList IsNot Nothing Then
            For typeCount As Integer = 0 To validationRulesTypeList.Count - 1
                Dim oneValidationRule As ValidationRule = CType(GetNewObject(validationRulesTypeList(typeCount)), Controls.ValidationRule)
                If oneValidationRule IsNot Nothing Then singleBinding.ValidationRules.Add(oneValidationRule)
            Next
        End If

        ' With NotifyOnTargetUpdated, TargetUpdated fires on each source-to-target transfer.
        ' OnTargetUpdated uses it to record the shown text, which CheckThatSourceIsUpToDate later
        ' compares against.
        singleBinding.NotifyOnTargetUpdated = True
        oneTextBox.SetBinding(TextBox.TextProperty, singleBinding)
        AddHandler oneTextBox.TargetUpdated, AddressOf OnTargetUpdated

        Return True
    End Function

    Private Function SetTextBoxWithMultiBinding(ByRef oneTextBox As TextBox, ByVal bindingSource As cValueBase, ByVal converterType As Type, ByVal validationRulesTypeList As List(Of Type)) As Boolean
        ' The order of the child bindings fixes the converter's input: values(0) is Value and
        ' values(1) is UnitsType, so the converter gets the unit type alongside the number.
        Dim multiBinding As New MultiBinding()

        'Bind Value
        Dim Myvalue As New Binding("Value")
        Myvalue.Source = bindingSource
        multiBinding.Bindings.Add(Myvalue)

        'Bind UnitType
        Dim MyunitsType As New Binding("UnitsType")
        MyunitsType.Source = bindingSource
        multiBinding.Bindings.Add(MyunitsType)

        If converterType IsNot Nothing Then multiBinding.Converter = CType(GetNewObject(converterType), IMultiValueConverter)

        If validationRulesTypeList IsNot Nothing Then
            For typeCount As Integer = 0 To validationRulesTypeList.Count - 1
                Dim oneValidationRule As ValidationRule = CType(GetNewObject(validationRulesTypeList(typeCount)), Controls.ValidationRule)
                If oneValidationRule IsNot Nothing Then multiBinding.ValidationRules.Add(oneValidationRule)
            Next
        End If

        multiBinding.NotifyOnTargetUpdated = True
        oneTextBox.SetBinding(TextBox.TextProperty, multiBinding)
        AddHandler oneTextBox.TargetUpdated, AddressOf OnTargetUpdated

        Return True
    End Function

    ''' <summary>
    ''' Binds Enter with no modifier to the numeric or non-numeric handler, and always returns True.
    ''' The command is a fresh object from the property getter.
    ''' </summary>
    Private Function SetTextBoxEnterKeyBinding(ByRef oneTextBox As TextBox, ByVal isNumeric As Boolean) As Boolean
        Dim keyBinding As KeyBinding
        If isNumeric Then
            keyBinding = New KeyBinding(OnEnterKeyPressedInNumericTextBoxCommand, Key.Enter, ModifierKeys.None)
        Else
            keyBinding = New KeyBinding(OnEnterKeyPressedInNonnumericTextBoxCommand, Key.Enter, ModifierKeys.None)
        End If
        oneTextBox.InputBindings.Add(keyBinding)
        Return True
    End Function

    ''' <summary>
    ''' Only a left double-click qualifies. ShowCalculatorForTextBox is called without skipping its
    ''' Shift check, so the calculator opens only when Shift is held during the double-click.
    ''' </summary>
    Private Sub TextBoxDoubleClick(sender As Object, e As MouseButtonEventArgs)
        If e.ChangedButton = Input.MouseButton.Left AndAlso TypeOf sender Is TextBox Then
            Dim myTextBox As TextBox = CType(sender, TextBox)
            ShowCalculatorForTextBox(myTextBox)
        End If
    End Sub

    ''' <summary>
    ''' Records the text the binding just placed in the box inside its TextBoxHelper. This gives
    ''' CheckThatSourceIsUpToDate a baseline: text still equal to it has not been edited since the
    ''' last update from the source.
    ''' </summary>
    Private Sub OnTargetUpdated(sender As Object, args As DataTransferEventArgs)
        If TypeOf sender Is TextBox Then
            Dim myTextBox As TextBox = CType(sender, TextBox)
            If myTextBox.Tag IsNot Nothing AndAlso TypeOf myTextBox.Tag Is TextBoxHelper Then
                CType(myTextBox.Tag, TextBoxHelper).LastValueSetToTarget = myTextBox.Text
            End If
        End If
    End Sub

    'this routine is adhoc to fix an error in OnPropertyChange as sometimes the source is not updated of the
    'PropertyChange event is fired
    Public Sub CheckThatSourceIsUpToDate()
        ' Without a view there is nothing to walk. Otherwise the whole visual tree under the view
        ' is checked.
        If View Is Nothing Then Exit Sub
        CheckThatSourceIsUpToDate(View)
    End Sub

    ''' <summary>
    ''' Visits one element and then its visual children. For a bound TextBox Text, a difference
    ''' between the text last set by the binding and the text shown means an edit not yet written,
    ''' and UpdateSource writes it. Example: the source set 2.5, then the user typed 3 and never
    ''' left the box, so 3 is pushed. Boxes whose text still equals the baseline are left alone.
    ''' </summary>
    Private Sub CheckThatSourceIsUpToDate(ByVal parent As DependencyObject)
        'loop through all local values of the parent object
        Dim localValues As LocalValueEnumerator = parent.GetLocalValueEnumerator()
        While localValues.MoveNext()
            Dim eleProperty As LocalValueEntry = localValues.Current
            If TypeOf parent Is TextBox AndAlso eleProperty.Property Is TextBox.TextProperty Then
                'if it is a databound property
                If BindingOperations.IsDataBound(parent, eleProperty.Property) Then
                    'if the databinding is a binding (not multibinding) and the last value string set to the target
                    'is different than what is actually displayed in the TextBox (then the view model has changed the source
                    'value without the TargetUpdate being fired)
                    If BindingOperations.GetBinding(parent, eleProperty.Property) IsNot Nothing Then
                        Dim oneTextBox As TextBox = CType(parent, TextBox)
                        If oneTextBox.Tag IsNot Nothing AndAlso TypeOf oneTextBox.Tag Is TextBoxHelper AndAlso _
                        StrComp(CType(oneTextBox.Tag, TextBoxHelper).LastValueSetToTarget, oneTextBox.Text) <> 0 Then

                            'then the source is updated
                            BindingOperations.GetBindingExpression(parent, eleProperty.Property).UpdateSource()
                        End If
                    End If

                    'if the databinding is a Multibinding
                    If BindingOperations.GetMultiBinding(parent, eleProperty.Property) IsNot Nothing Then
                        Dim oneTextBox As TextBox = CType(parent, TextBox)
                        If oneTextBox.Tag IsNot Nothing AndAlso TypeOf oneTextBox.Tag Is TextBoxHelper AndAlso _
                        StrComp(CType(oneTextBox.Tag, TextBoxHelper).LastValueSetToTarget, oneTextBox.Text) <> 0 Then
                            'then the source is updated
                            BindingOperations.GetMultiBindingExpression(parent, eleProperty.Property).UpdateSource()
                        End If
                    End If
                End If

            ElseIf TypeOf parent Is DataGridCell AndAlso eleProperty.Property Is ContentControl.ContentProperty Then
                ' For a grid cell, the chain of first children is followed down to the first
                ' TextBox, stopping at a leaf. If that box has a MultiBinding on Text, its source
                ' is updated without any text comparison.
                Dim visualInDataGridCell As DependencyObject = VisualTreeHelper.GetChild(parent, 0)
                Do While Not TypeOf visualInDataGridCell Is TextBox
                    If VisualTreeHelper.GetChildrenCount(visualInDataGridCell) > 0 Then
                        visualInDataGridCell = VisualTreeHelper.GetChild(visualInDataGridCell, 0)
                    Else
                        Exit Do
                    End If
                Loop
                If TypeOf visualInDataGridCell Is TextBox AndAlso BindingOperations.GetMultiBinding(visualInDataGridCell, TextBox.TextProperty) IsNot Nothing Then
                    BindingOperations.GetMultiBindingExpression(visualInDataGridCell, TextBox.TextProperty).UpdateSource()
                End If
            End If
        End While

        Dim count As Integer = 0
        ' The child count is read again on every pass of the loop.
        Do While count <> VisualTreeHelper.GetChildrenCount(parent)
            Dim skipControl As Boolean = False
            Dim objChild As DependencyObject = VisualTreeHelper.GetChild(parent, count)

            'the last visible row in a datagrid is the new row when rows may be added
            'skip these controls
            If TypeOf parent Is DataGridCell Then
                Dim cell As DataGridCell = CType(parent, DataGridCell)
                Dim ancestor As DependencyObject = cell
                Do
                    ancestor = Windows.Media.VisualTreeHelper.GetParent(ancestor)
                Loop While Not TypeOf ancestor Is DataGridRow
                Dim dataGridRow As DataGridRow = CType(ancestor, DataGridRow)

                Dim oneDataGrid As DataGrid = CType(ItemsControl.ItemsControlFromItemContainer(dataGridRow), DataGrid)
                Dim dataGridRowIndex As Integer = oneDataGrid.ItemContainerGenerator.IndexFromContainer(dataGridRow)
                If oneDataGrid.CanUserAddRows AndAlso dataGridRowIndex >= oneDataGrid.Items.Count - 1 Then
                    skipControl = True
                End If
            End If

            'if the control is not currently enabled or visible
            'then don't check that the source is updated
            If TypeOf objChild Is TextBox Then
                Dim objTextBox As TextBox = CType(objChild, TextBox)
                If Not objTextBox.IsEnabled OrElse Not objTextBox.IsVisible Then skipControl = True
            End If

            If Not skipControl Then CheckThatSourceIsUpToDate(objChild)

            count += 1
        Loop
    End Sub
#End Region

#Region "Set DataGridTextColumn"
    ''' <summary>
    ''' Overridable entry point for a single column. The base sets nothing and returns False.
    ''' </summary>
    Public Overridable Function SetDataGridColumn(ByRef oneDataGridColumn As DataGridTemplateColumn, ByVal propertyName As String, ByVal alwaysEnabled As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads the property's attributes and creates the column info returned through infoSource. It
    ''' then builds a plain-text column for text unit types and a unit-converting column for any
    ''' other type. Each kind keeps its default alignment, right for numeric and left for text, and
    ''' enabling that follows ModelIsUnlocked.
    ''' </summary>
    Protected Function SetDataGridTextColumnBinding(ByRef oneDataGridColumn As DataGridTemplateColumn, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByRef infoSource As cDataGridColumnInfo, ByVal headerText As String) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NONE
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        infoSource = New cDataGridColumnInfo(itemUnitsType, headerText, oneDataGridColumn)

        If cDisplayUnit.UnitsTypeIsText(itemUnitsType) Then
            Return SetDataGridTextColumnNonnumeric(oneDataGridColumn, propertyName, infoSource, converterType, validationRulesTypeList)
        Else
            Return SetDataGridTextColumnNumeric(oneDataGridColumn, propertyName, infoSource, converterType, validationRulesTypeList)
        End If
    End Function

    ''' <summary>
    ''' Same as the overload above, but with the alignment and enabled status chosen by the caller.
    ''' </summary>
    Protected Function SetDataGridTextColumnBinding(ByRef oneDataGridColumn As DataGridTemplateColumn, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByRef infoSource As cDataGridColumnInfo, ByVal headerText As String, ByVal columnAlignment As TextAlignment, ByVal enabledStatus As eEnabledStatus) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NONE
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        infoSource = New cDataGridColumnInfo(itemUnitsType, headerText, oneDataGridColumn)

        If cDisplayUnit.UnitsTypeIsText(itemUnitsType) Then
            Return SetDataGridTextColumnNonnumeric(oneDataGridColumn, propertyName, infoSource, converterType, validationRulesTypeList, columnAlignment, enabledStatus)
        Else
            Return SetDataGridTextColumnNumeric(oneDataGridColumn, propertyName, infoSource, converterType, validationRulesTypeList, columnAlignment, enabledStatus)
        End If
    End Function

    ''' <summary>
    ''' Builds a template column whose display cell is a TextBlock and whose editing cell is a
    ''' TextBox. Both use a MultiBinding of the row item's propertyName and infoSource.UnitsType, in
    ''' that order, so the converter sees the value and the column's unit type.
    ''' </summary>
    Private Function SetDataGridTextColumnNumeric(ByRef oneDataGridColumn As DataGridTemplateColumn, ByVal propertyName As String, ByRef infoSource As cDataGridColumnInfo, ByVal converterType As Type, ByVal validationRulesTypeList As List(Of Type), Optional ByVal columnAlignment As TextAlignment = TextAlignment.Right, Optional ByVal enabledStatus As eEnabledStatus = eEnabledStatus.BasedOnModelIsUnlocked) As Boolean
        ' The plain Header string, with units in parentheses, is what the grid copies as the
        ' column title. The HeaderTemplate set below replaces what is displayed with the two-line
        ' form.
        oneDataGridColumn.Header = SetHeaderTextForCopy(infoSource)

        Dim CellHeaderTemplate As DataTemplate = GetDataGridColumnHeaderTemplate(infoSource)

        'set Column Cell Template for TextBox to binding value
        Dim multiBinding As New MultiBinding()
        ' The display binding is OneWay and carries no validation rules. It also serves as the
        ' clipboard binding, so copied cells carry the converter's output.
        multiBinding.Mode = BindingMode.OneWay
        Dim myBinding As New Binding()

        'Bind Value
        myBinding = New Binding(propertyName)
        multiBinding.Bindings.Add(myBinding)

        'Bind UnitType
        myBinding = New Binding()
        ' The path comes from the PropertyInfo and the Source is infoSource, so the unit type
        ' comes from the column info, not from the row item.
        myBinding.Path = New PropertyPath(infoSource.GetType().GetProperty("UnitsType"))
        myBinding.Source = infoSource
        multiBinding.Bindings.Add(myBinding)

        If converterType IsNot Nothing Then multiBinding.Converter = CType(GetNewObject(converterType), IMultiValueConverter)

        Dim businessTemplateCell As New FrameworkElementFactory(GetType(TextBlock))
        ' AlwaysEnabled and AlwaysDisabled, including its alias ReadOnly, fix IsEnabled.
        ' BasedOnModelIsUnlocked binds it to this view model's ModelIsUnlocked.
        If enabledStatus = eEnabledStatus.AlwaysEnabled Then
            businessTemplateCell.SetValue(TextBlock.IsEnabledProperty, True)
        ElseIf enabledStatus = eEnabledStatus.AlwaysDisabled Then
            businessTemplateCell.SetValue(TextBlock.IsEnabledProperty, False)
        ElseIf enabledStatus = eEnabledStatus.BasedOnModelIsUnlocked Then
            businessTemplateCell.SetBinding(TextBlock.IsEnabledProperty, GetIsEnabledPropertyBinding())
        End If

        businessTemplateCell.SetValue(TextBlock.TextAlignmentProperty, columnAlignment)
        businessTemplateCell.SetResourceReference(TextBlock.StyleProperty, "TextBlockEnabledColor")
        businessTemplateCell.SetBinding(TextBlock.TextProperty, multiBinding)

        Dim CellCellTemplate As New DataTemplate()
        CellCellTemplate.VisualTree = businessTemplateCell

        'set Column Cell Edit Template for TextBox to binding value 
        Dim multiBindingEdit As New MultiBinding()
        ' The editing binding repeats the same two children with its own converter instance and,
        ' unlike the display binding, carries the validation rules. It keeps TextBox.Text's
        ' default two-way mode, so edits flow back through the converter.
        Dim myBindingEdit As New Binding()

        'Bind Value
        myBindingEdit = New Binding(propertyName)
        multiBindingEdit.Bindings.Add(myBindingEdit)

        'Bind UnitType
        myBindingEdit = New Binding()
        myBindingEdit.Path = New PropertyPath(infoSource.GetType().GetProperty("UnitsType"))
        myBindingEdit.Source = infoSource
        multiBindingEdit.Bindings.Add(myBindingEdit)

        If converterType IsNot Nothing Then multiBindingEdit.Converter = CType(GetNewObject(converterType), IMultiValueConverter)

        If validationRulesTypeList IsNot Nothing AndAlso validationRulesTypeList.Count > 0 Then
            For typeCount As Integer = 0 To validationRulesTypeList.Count - 1
                Dim oneValidationRule As ValidationRule = CType(GetNewObject(validationRulesTypeList(typeCount)), Controls.ValidationRule)
                If oneValidationRule IsNot Nothing Then multiBindingEdit.ValidationRules.Add(oneValidationRule)
            Next
        End If

        Dim SingleValueEdenGridCellTemplate As New FrameworkElementFactory(GetType(TextBox))
        SingleValueEdenGridCellTemplate.SetBinding(TextBox.TextProperty, multiBindingEdit)

        ' Only the BasedOnModelIsUnlocked case binds the editing box's IsEnabled. An
        ' always-disabled column never enters editing, because IsReadOnly is set below.
        If enabledStatus = eEnabledStatus.BasedOnModelIsUnlocked Then
            SingleValueEdenGridCellTemplate.SetBinding(TextBox.IsEnabledProperty, GetIsEnabledPropertyBinding())
        End If

        SingleValueEdenGridCellTemplate.SetResourceReference(TextBox.StyleProperty, "CellEditStyle")

        Dim singleValueCellEditTemplate As New DataTemplate()
        singleValueCellEditTemplate.VisualTree = SingleValueEdenGridCellTemplate

        'finally set to column of dataGrid
        oneDataGridColumn.HeaderTemplate = CellHeaderTemplate
        oneDataGridColumn.CellTemplate = CellCellTemplate
        oneDataGridColumn.CellEditingTemplate = singleValueCellEditTemplate
        oneDataGridColumn.ClipboardContentBinding = multiBinding

        If enabledStatus = eEnabledStatus.AlwaysDisabled Then oneDataGridColumn.IsReadOnly = True

        Return True
    End Function

    ''' <summary>
    ''' Text columns bind the row item's property directly. The display TextBlock has no converter,
    ''' while the editing TextBox uses the attribute's converter, cast to IValueConverter, plus the
    ''' validation rules.
    ''' </summary>
    Private Function SetDataGridTextColumnNonnumeric(ByRef oneDataGridColumn As DataGridTemplateColumn, ByVal propertyName As String, ByRef infoSource As cDataGridColumnInfo, ByVal converterType As Type, ByVal validationRulesTypeList As List(Of Type), Optional ByVal columnAlignment As TextAlignment = TextAlignment.Left, Optional ByVal enabledStatus As eEnabledStatus = eEnabledStatus.BasedOnModelIsUnlocked) As Boolean
        oneDataGridColumn.Header = SetHeaderTextForCopy(infoSource)

        Dim CellHeaderTemplate As DataTemplate = GetDataGridColumnHeaderTemplate(infoSource)

        'set Column Cell Template for TextBox to binding value
        Dim myBinding As New Binding(propertyName)
        myBinding.Mode = BindingMode.OneWay

        Dim businessTemplateCell As New FrameworkElementFactory(GetType(TextBlock))
        If enabledStatus = eEnabledStatus.AlwaysEnabled Then
            businessTemplateCell.SetValue(TextBlock.IsEnabledProperty, True)
        ElseIf enabledStatus = eEnabledStatus.AlwaysDisabled Then
            businessTemplateCell.SetValue(TextBlock.IsEnabledProperty, False)
        ElseIf enabledStatus = eEnabledStatus.BasedOnModelIsUnlocked Then
            businessTemplateCell.SetBinding(TextBlock.IsEnabledProperty, GetIsEnabledPropertyBinding())
        End If

        businessTemplateCell.SetValue(TextBlock.TextAlignmentProperty, columnAlignment)
        businessTemplateCell.SetResourceReference(TextBlock.StyleProperty, "TextBlockEnabledColor")
        businessTemplateCell.SetBinding(TextBlock.TextProperty, myBinding)

        Dim CellCellTemplate As New DataTemplate()
        CellCellTemplate.VisualTree = businessTemplateCell

        'set Column Cell Edit Template for TextBox to binding value 
        Dim myBindingEdit As New Binding(propertyName)
        If converterType IsNot Nothing Then myBindingEdit.Converter = CType(GetNewObject(converterType), IValueConverter)

        If validationRulesTypeList IsNot Nothing AndAlso validationRulesTypeList.Count > 0 Then
            For typeCount As Integer = 0 To validationRulesTypeList.Count - 1
                Dim oneValidationRule As ValidationRule = CType(GetNewObject(validationRulesTypeList(typeCount)), Controls.ValidationRule)
                If oneValidationRule IsNot Nothing Then myBindingEdit.ValidationRules.Add(oneValidationRule)
            Next
        End If

        Dim SingleValueEdenGridCellTemplate As New FrameworkElementFactory(GetType(TextBox))
        SingleValueEdenGridCellTemplate.SetBinding(TextBox.TextProperty, myBindingEdit)
        ' IsEnabled of the editing box is the value of ModelIsUnlocked when the column is built,
        ' set rather than bound. In this column it does not follow later lock changes.
        SingleValueEdenGridCellTemplate.SetValue(TextBox.IsEnabledProperty, ModelIsUnlocked)
        SingleValueEdenGridCellTemplate.SetResourceReference(TextBox.StyleProperty, "CellEditStyle")
        Dim singleValueCellEditTemplate As New DataTemplate()
        singleValueCellEditTemplate.VisualTree = SingleValueEdenGridCellTemplate

        'finally set to column of dataGrid
        oneDataGridColumn.HeaderTemplate = CellHeaderTemplate
        oneDataGridColumn.CellTemplate = CellCellTemplate
        oneDataGridColumn.CellEditingTemplate = singleValueCellEditTemplate
        oneDataGridColumn.ClipboardContentBinding = myBinding

        If enabledStatus = eEnabledStatus.AlwaysDisabled Then oneDataGridColumn.IsReadOnly = True

        Return True
    End Function
#End Region

#Region "Set DataGridComboBoxColumn"
    ''' <summary>
    ''' Combo box column. Cells show the row item's propertyName as text. Editing shows a ComboBox
    ''' whose items come from the row item's itemSourcePropertyName and whose SelectedItem is bound
    ''' to propertyName. The display TextBlock's IsEnabled is the ModelIsUnlocked value at build
    ''' time.
    ''' </summary>
    Protected Function SetDataGridComboBoxColumnBinding(ByRef oneDataGridColumn As DataGridTemplateColumn, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByVal itemSourcePropertyName As String, ByRef infoSource As cDataGridColumnInfo, ByVal headerText As String, Optional ByVal enabledStatus As eEnabledStatus = eEnabledStatus.BasedOnModelIsUnlocked) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NONE
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        infoSource = New cDataGridColumnInfo(itemUnitsType, headerText, oneDataGridColumn)
        oneDataGridColumn.Header = SetHeaderTextForCopy(infoSource)
        Dim CellHeaderTemplate As DataTemplate = GetDataGridColumnHeaderTemplate(infoSource)

        'set Column Cell Template for TextBox to binding value
        Dim myBinding As New Binding(propertyName)
        myBinding.Mode = BindingMode.OneWay

        Dim myGridTemplateFactoryCellTemplate As New FrameworkElementFactory(GetType(TextBlock))
        myGridTemplateFactoryCellTemplate.SetValue(TextBlock.IsEnabledProperty, ModelIsUnlocked)
        myGridTemplateFactoryCellTemplate.SetValue(TextBlock.TextAlignmentProperty, TextAlignment.Left)
        myGridTemplateFactoryCellTemplate.SetResourceReference(TextBlock.StyleProperty, "TextBlockEnabledColor")
        myGridTemplateFactoryCellTemplate.SetBinding(TextBlock.TextProperty, myBinding)

        Dim CellCellTemplate As New DataTemplate()
        CellCellTemplate.VisualTree = myGridTemplateFactoryCellTemplate

        'set Column Cell Edit Template for TextBox to binding value 
        Dim myGridTemplateFactoryCellEditTemplate As New FrameworkElementFactory(GetType(ComboBox))
        Dim itemsSourceBinding As New Binding(itemSourcePropertyName)

        myGridTemplateFactoryCellEditTemplate.SetValue(ComboBox.ItemsSourceProperty, itemsSourceBinding)
        myGridTemplateFactoryCellEditTemplate.SetBinding(ComboBox.SelectedItemProperty, New Binding(propertyName))

        If enabledStatus = eEnabledStatus.BasedOnModelIsUnlocked Then
            myGridTemplateFactoryCellEditTemplate.SetBinding(ComboBox.IsEnabledProperty, GetIsEnabledPropertyBinding())
        End If

        myGridTemplateFactoryCellEditTemplate.SetValue(Control.MarginProperty, New Thickness(0, 0, 0, 0))
        myGridTemplateFactoryCellEditTemplate.SetValue(Control.HeightProperty, 22.0)

        Dim CellEditCellTemplate As New DataTemplate()
        CellEditCellTemplate.VisualTree = myGridTemplateFactoryCellEditTemplate

        'finally set to column of dataGrid
        oneDataGridColumn.HeaderTemplate = CellHeaderTemplate
        oneDataGridColumn.CellTemplate = CellCellTemplate
        oneDataGridColumn.CellEditingTemplate = CellEditCellTemplate
        oneDataGridColumn.ClipboardContentBinding = myBinding

        Return True
    End Function

    ''' <summary>
    ''' Color column. The row item must expose ColorName, shown as a swatch fill and as text, and
    ''' SelectedColor, which receives the chosen item. The items are the PropertyInfo entries of
    ''' this view model's ColorItemSource, so SelectedColor gets a PropertyInfo;
    ''' GetPropertyInfoFromColor maps a Color back to such an entry.
    ''' </summary>
    Protected Function SetDataGridComboBoxColorColumnBinding(ByRef oneDataGridColumn As DataGridTemplateColumn, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByRef infoSource As cDataGridColumnInfo, ByVal headerText As String, Optional ByVal enabledStatus As eEnabledStatus = eEnabledStatus.BasedOnModelIsUnlocked) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NONE
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        infoSource = New cDataGridColumnInfo(itemUnitsType, headerText, oneDataGridColumn)
        oneDataGridColumn.Header = SetHeaderTextForCopy(infoSource)
        Dim CellHeaderTemplate As DataTemplate = GetDataGridColumnHeaderTemplate(infoSource)

        'set Column Cell Template for TextBox to binding value
        Dim myBinding As New Binding("ColorName")
        myBinding.Mode = BindingMode.OneWay

        Dim myGridTemplateFactoryCellTemplate As New FrameworkElementFactory(GetType(StackPanel))
        If enabledStatus = eEnabledStatus.BasedOnModelIsUnlocked Then
            myGridTemplateFactoryCellTemplate.SetBinding(StackPanel.IsEnabledProperty, GetIsEnabledPropertyBinding())
        End If
        myGridTemplateFactoryCellTemplate.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)
        myGridTemplateFactoryCellTemplate.SetResourceReference(StackPanel.StyleProperty, "StackPanelEnabledBackGround")

        Dim myBlock As New FrameworkElementFactory(GetType(Shapes.Rectangle))
        ' The same ColorName binding feeds the Rectangle's Fill and the TextBlock. The swatch
        ' relies on the binding engine converting the name string to a brush.
        myBlock.SetBinding(Shapes.Rectangle.FillProperty, myBinding)
        myBlock.SetValue(Control.WidthProperty, 12.0)
        myBlock.SetValue(Control.HeightProperty, 12.0)
        myBlock.SetValue(Control.MarginProperty, New Thickness(2, 2, 5, 2))
        myGridTemplateFactoryCellTemplate.AppendChild(myBlock)

        Dim myBlock2 As New FrameworkElementFactory(GetType(TextBlock))
        myBlock2.SetBinding(TextBlock.TextProperty, myBinding)
        myBlock2.SetValue(Control.MarginProperty, New Thickness(0, 0, 4, 0))
        myGridTemplateFactoryCellTemplate.AppendChild(myBlock2)

        Dim CellCellTemplate As New DataTemplate()
        CellCellTemplate.VisualTree = myGridTemplateFactoryCellTemplate

        'set Column Cell Edit Template for TextBox to binding value 
        Dim myGridTemplateFactoryCellEditTemplate As New FrameworkElementFactory(GetType(ComboBox))
        Dim itemsSourceBinding As New Binding()
        ' ItemsSource has this view model as Source, so the list of named colors does not depend
        ' on the row item.
        itemsSourceBinding.Path = New PropertyPath(Me.GetType().GetProperty("ColorItemSource"))
        itemsSourceBinding.Source = Me
        itemsSourceBinding.UpdateSourceTrigger = UpdateSourceTrigger.LostFocus

        myGridTemplateFactoryCellEditTemplate.SetBinding(ComboBox.ItemsSourceProperty, itemsSourceBinding)
        myGridTemplateFactoryCellEditTemplate.SetBinding(ComboBox.SelectedItemProperty, New Binding("SelectedColor"))

        If enabledStatus = eEnabledStatus.BasedOnModelIsUnlocked Then
            myGridTemplateFactoryCellEditTemplate.SetBinding(ComboBox.IsEnabledProperty, GetIsEnabledPropertyBinding())
        End If

        myGridTemplateFactoryCellEditTemplate.SetValue(Control.MarginProperty, New Thickness(0, 0, 0, 0))
        myGridTemplateFactoryCellEditTemplate.SetValue(Control.HeightProperty, 22.0)

        ' The variables are reused to build the drop-down's item template: each item, a
        ' PropertyInfo, shows its Name as a swatch and as text.
        myGridTemplateFactoryCellTemplate = New FrameworkElementFactory(GetType(StackPanel))
        myGridTemplateFactoryCellTemplate.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)

        myBlock = New FrameworkElementFactory(GetType(Shapes.Rectangle))
        myBlock.SetBinding(Shapes.Rectangle.FillProperty, New Binding("Name"))
        myBlock.SetValue(Control.WidthProperty, 12.0)
        myBlock.SetValue(Control.HeightProperty, 12.0)
        myBlock.SetValue(Control.MarginProperty, New Thickness(0, 2, 5, 2))
        myGridTemplateFactoryCellTemplate.AppendChild(myBlock)

        myBlock2 = New FrameworkElementFactory(GetType(TextBlock))
        myBlock2.SetBinding(TextBlock.TextProperty, New Binding("Name"))
        myGridTemplateFactoryCellTemplate.AppendChild(myBlock2)

        Dim ItemTemplate As New DataTemplate()
        ItemTemplate.VisualTree = myGridTemplateFactoryCellTemplate

        myGridTemplateFactoryCellEditTemplate.SetValue(ComboBox.ItemTemplateProperty, ItemTemplate)

        Dim CellEditCellTemplate As New DataTemplate()
        CellEditCellTemplate.VisualTree = myGridTemplateFactoryCellEditTemplate

        'finally set to column of dataGrid
        oneDataGridColumn.HeaderTemplate = CellHeaderTemplate
        oneDataGridColumn.CellTemplate = CellCellTemplate
        oneDataGridColumn.CellEditingTemplate = CellEditCellTemplate
        oneDataGridColumn.ClipboardContentBinding = myBinding

        Return True
    End Function

#End Region

#Region "Set DataGridCheckBoxColumn"
    ''' <summary>
    ''' Check box column with a single cell template. Its CheckBox is bound two-way with
    ''' PropertyChanged updates, so a click writes to the row item at once. There is no editing
    ''' template, and the same binding is used for copying.
    ''' </summary>
    Protected Function SetDataGridCheckBoxColumnBinding(ByRef oneDataGridColumn As DataGridTemplateColumn, ByVal propertyName As String, ByVal itemType As Type, ByVal itemPropertyName As String, ByRef infoSource As cDataGridColumnInfo, ByVal headerText As String, Optional ByVal enabledStatus As eEnabledStatus = eEnabledStatus.BasedOnModelIsUnlocked) As Boolean
        Dim itemUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NONE
        Dim converterType As Type = Nothing
        Dim validationRulesTypeList As List(Of Type) = Nothing
        If Not GetDataFromAttributes(itemType, itemPropertyName, itemUnitsType, converterType, validationRulesTypeList) Then Return False

        infoSource = New cDataGridColumnInfo(itemUnitsType, headerText, oneDataGridColumn)
        oneDataGridColumn.Header = SetHeaderTextForCopy(infoSource)
        Dim CellHeaderTemplate As DataTemplate = GetDataGridColumnHeaderTemplate(infoSource)

        'set Column Cell Template for TextBox to binding value
        Dim myBinding As New Binding(propertyName)
        myBinding.Mode = BindingMode.TwoWay
        myBinding.UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged

        Dim myGridTemplateFactoryCellTemplate As New FrameworkElementFactory(GetType(Grid))
        If enabledStatus = eEnabledStatus.BasedOnModelIsUnlocked Then
            myGridTemplateFactoryCellTemplate.SetBinding(Grid.IsEnabledProperty, GetIsEnabledPropertyBinding())
        End If

        myGridTemplateFactoryCellTemplate.SetValue(FrameworkElement.HorizontalAlignmentProperty, HorizontalAlignment.Stretch)
        myGridTemplateFactoryCellTemplate.SetResourceReference(Grid.StyleProperty, "GridEnabledBackGround")

        Dim myBlock As New FrameworkElementFactory(GetType(CheckBox))
        myBlock.SetValue(FrameworkElement.HorizontalAlignmentProperty, HorizontalAlignment.Center)
        myBlock.SetBinding(CheckBox.IsCheckedProperty, myBinding)
        myGridTemplateFactoryCellTemplate.AppendChild(myBlock)

        Dim CellCellTemplate As New DataTemplate()
        CellCellTemplate.VisualTree = myGridTemplateFactoryCellTemplate

        'finally set to column of dataGrid
        oneDataGridColumn.HeaderTemplate = CellHeaderTemplate
        oneDataGridColumn.CellTemplate = CellCellTemplate
        oneDataGridColumn.ClipboardContentBinding = myBinding

        Return True
    End Function
#End Region

#Region "Set DataGridColumnHeaderTemplate"
    ''' <summary>
    ''' Header text and units on two lines, copied from HeaderTextWithUnits when the template is
    ''' made. Because it is a fixed value, a later change of header or units needs a new template.
    ''' </summary>
    Protected Function GetDataGridColumnHeaderTemplate(ByVal infoSource As cDataGridColumnInfo) As DataTemplate
        Dim CellHeaderTemplate As New DataTemplate()
        Dim myGridTemplateFactoryCellHeaderTemplate As New FrameworkElementFactory(GetType(TextBlock))
        myGridTemplateFactoryCellHeaderTemplate.SetResourceReference(TextBlock.StyleProperty, "DataGridTemplateColumnHeaderCenterAlign")
        myGridTemplateFactoryCellHeaderTemplate.SetValue(TextBlock.TextProperty, infoSource.HeaderTextWithUnits)
        CellHeaderTemplate.VisualTree = myGridTemplateFactoryCellHeaderTemplate

        Return CellHeaderTemplate
    End Function

    ''' <summary>
    ''' Builds the one-line header used for copying. Example: HeaderText Length with UnitsText m
    ''' gives Length (m); an empty UnitsText gives just Length.
    ''' </summary>
    Private Function SetHeaderTextForCopy(ByVal infoSource As cDataGridColumnInfo) As String
        Dim sb As New StringBuilder()
        sb.Append(infoSource.HeaderText)
        If infoSource.UnitsText <> "" Then
            sb.Append(Space(1))
            sb.Append("(")
            sb.Append(infoSource.UnitsText)
            sb.Append(")")
        End If

        Return sb.ToString()
    End Function
#End Region

#Region "GetIsEnabledPropertyBinding"
    Private Function GetIsEnabledPropertyBinding() As Binding
        ' OneWay binding to ModelIsUnlocked with this instance as Source, located through the
        ' runtime type's PropertyInfo. It refreshes only when PropertyChanged naming
        ' ModelIsUnlocked, or all properties, is raised on this view model.
        Return New Binding() With {.Path = New PropertyPath(Me.GetType.GetProperty("ModelIsUnlocked")), .Source = Me, .Mode = BindingMode.OneWay}
    End Function
#End Region

#Region "Remove Event Handlers (overridden)"
    ''' <summary>
    ''' Detaches the point-picking handlers that CreateView attached. An override that skips the
    ''' base call leaves them attached, and the shared events keep calling this instance.
    ''' </summary>
    Public Overridable Sub RemoveEventHandlers()
        RemoveHandler PointPickingStarted, AddressOf DisableWindow
        RemoveHandler PointPickingEnded, AddressOf ReenableWindow
    End Sub
#End Region

#Region "Disable/Reenable Window"
    ''' <summary>
    ''' Holds the view's IsEnabled as it was when picking started, so ReenableWindow restores it
    ''' rather than forcing True. A view that was already disabled before picking stays disabled
    ''' afterwards.
    ''' </summary>
    Private savedEnabled As Boolean

    Private Sub DisableWindow()
        If View IsNot Nothing AndAlso IsDisabledWhenPickingPointsOnScreen Then
            savedEnabled = View.IsEnabled
            View.IsEnabled = False
        End If
    End Sub

    Private Sub ReenableWindow()
        If View IsNot Nothing AndAlso IsDisabledWhenPickingPointsOnScreen Then
            View.IsEnabled = savedEnabled
        End If
    End Sub
#End Region

#Region "Support Classes"
    ''' <summary>
    ''' Minimal ICommand that runs a parameterless action and ignores the command parameter.
    ''' CanExecute is True unless overridden, and CanExecuteChanged fires only when
    ''' RaiseCanExecuteChanged is called.
    ''' </summary>
    Public Class DelegateCommand
        Implements ICommand

        Private m_Action As Action

        Public Sub New(ByVal action As Action)
            m_Action = action
        End Sub

        Public Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
            m_Action.Invoke()
        End Sub

        Public Overridable Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
            Return True
        End Function

        Public Event CanExecuteChanged(ByVal sender As Object, ByVal e As EventArgs) Implements ICommand.CanExecuteChanged

        Public Sub RaiseCanExecuteChanged()
            RaiseEvent CanExecuteChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' OK command whose availability is the shared unlock flag, read each time CanExecute is asked.
    ''' </summary>
    Public Class OKCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ViewModelBase.ModelIsUnlockedShared
        End Function
    End Class

    ''' <summary>
    ''' Base of the binding sources used by the SetTextBox helpers. It carries the unit type, and
    ''' UnitsText is recomputed from it on every read. Setting UnitsType raises nothing here;
    ''' ViewModelBase.OnPropertyChanged(cValueBase) announces it with this object as sender.
    ''' </summary>
    Public Class cValueBase
        Implements INotifyPropertyChanged

        Private _UnitsType As cDisplayUnit.eType

        Public Sub New(ByVal myUnitsType As cDisplayUnit.eType)
            UnitsType = myUnitsType
        End Sub

        Public Property UnitsType() As cDisplayUnit.eType
            Get
                Return _UnitsType
            End Get
            Set(ByVal value As cDisplayUnit.eType)
                _UnitsType = value
            End Set
        End Property

        Public ReadOnly Property UnitsText() As String
            Get
                Return cReflectionHelper.GetUnitsNameString(UnitsType, True)
            End Get
        End Property

        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Lets derived value classes notify their own listeners, which is where bindings to Value
        ''' listen.
        ''' </summary>
        Protected Sub OnPropertyChanged(Optional ByVal propertyName As String = Nothing)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    Public Class cValueDouble
        Inherits cValueBase

        Private _Value As Double

        Public Sub New(ByVal myValue As Double, ByVal myUnitsType As cDisplayUnit.eType)
            MyBase.New(myUnitsType)
            _Value = myValue
        End Sub

        Public Property Value() As Double
            Get
                Return _Value
            End Get
            Set(ByVal myvalue As Double)
                ' Notifies on every set, even with an equal value. The name comes from a lambda
                ' and is Value.
                _Value = myvalue
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of cValueDouble, Double)(Function(obj As cValueDouble) obj.Value))
            End Set
        End Property
    End Class

    Public Class cValueInteger
        Inherits cValueBase

        Private _Value As Integer

        Public Sub New(ByVal myValue As Integer, ByVal myUnitsType As cDisplayUnit.eType)
            MyBase.New(myUnitsType)
            _Value = myValue
        End Sub

        Public Property Value() As Integer
            Get
                Return _Value
            End Get
            Set(ByVal myvalue As Integer)
                ' Same rule as cValueDouble: every set notifies under the name Value.
                _Value = myvalue
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of cValueInteger, Integer)(Function(obj As cValueInteger) obj.Value))
            End Set
        End Property
    End Class

    Public Class cValueString
        Inherits cValueBase

        Private _Value As String

        Public Sub New(ByVal myValue As String, ByVal myUnitsType As cDisplayUnit.eType)
            MyBase.New(myUnitsType)
            _Value = myValue
        End Sub

        Public Property Value() As String
            Get
                Return _Value
            End Get
            Set(ByVal myvalue As String)
                ' Same rule as cValueDouble: every set notifies under the name Value.
                _Value = myvalue
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of cValueString, String)(Function(obj As cValueString) obj.Value))
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Shows one element of an array at a time: Index selects the element, and Value reads or
    ''' writes it.
    ''' </summary>
    Public Class cValueIndexedDoubleArray
        Inherits cValueBase

        Private _ValueArray As Double()
        Private _Index As Integer
        Private _MinIndex As Integer
        Private _MaxIndex As Integer

        Public Sub New(ByVal myValueArray As Double(), ByVal myUnitsType As cDisplayUnit.eType, ByVal minIndex As Integer, ByVal maxIndex As Integer)
            MyBase.New(myUnitsType)
            ' Cloned, so writes through Value never touch the caller's array. The ValueArray
            ' setter, by contrast, stores the array it is given.
            _ValueArray = CType(myValueArray.Clone, Double())
            _MinIndex = minIndex
            _MaxIndex = maxIndex
            _Index = _MinIndex
        End Sub

        Public Property ValueArray() As Double()
            Get
                Return _ValueArray
            End Get
            Set(ByVal myvalue As Double())
                _ValueArray = myvalue
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of cValueIndexedDoubleArray, Double())(Function(obj As cValueIndexedDoubleArray) obj.ValueArray))
            End Set
        End Property

        Public Property Index() As Integer
            Get
                Return _Index
            End Get
            Set(ByVal myvalue As Integer)
                'if out of bounds, set to the appropriate boundary
                If myvalue < _MinIndex Then
                    ' Example with MinIndex 1 and MaxIndex 3: setting 0 stores 1 and setting 5
                    ' stores 3, each raising Index and then Value. Setting 2 stores 2 and raises
                    ' only Value, because the index was taken as given.
                    _Index = _MinIndex
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of cValueIndexedDoubleArray, Integer)(Function(obj As cValueIndexedDoubleArray) obj.Index))
                ElseIf myvalue > _MaxIndex Then
                    _Index = _MaxIndex
                    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of cValueIndexedDoubleArray, Integer)(Function(obj As cValueIndexedDoubleArray) obj.Index))
                Else
                    _Index = myvalue
                End If

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of cValueIndexedDoubleArray, Double)(Function(obj As cValueIndexedDoubleArray) obj.Value))
            End Set
        End Property

        'the Value is the element of the array at the present index
        Public Property Value() As Double
            Get
                ' Reads the element at the current Index, so the index range given to the
                ' constructor must fit the array.
                Return _ValueArray(_Index)
            End Get
            Set(ByVal myvalue As Double)
                _ValueArray(_Index) = myvalue
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of cValueIndexedDoubleArray, Double)(Function(obj As cValueIndexedDoubleArray) obj.Value))
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Per-column info: unit type, header text and the column itself, used for header strings and
    ''' to reach the owning grid. It declares PropertyChanged but never raises it;
    ''' ViewModelBase.OnPropertyChanged(cDataGridColumnInfo) sends the notices with this object as
    ''' sender.
    ''' </summary>
    Public Class cDataGridColumnInfo
        Implements INotifyPropertyChanged

        Private _UnitsType As cDisplayUnit.eType
        Private _HeaderText As String
        Private _DataGridColumn As DataGridTemplateColumn

        Public Sub New(ByVal myUnitsType As cDisplayUnit.eType, ByVal myHeaderText As String, ByRef oneDataGridColumn As DataGridTemplateColumn)
            UnitsType = myUnitsType
            HeaderText = myHeaderText
            'the column is stored here for later use
            DataGridColumn = oneDataGridColumn
        End Sub

        Public Property UnitsType() As cDisplayUnit.eType
            Get
                Return _UnitsType
            End Get
            Set(ByVal myValue As cDisplayUnit.eType)
                _UnitsType = myValue
            End Set
        End Property

        Public ReadOnly Property UnitsText() As String
            Get
                Return cReflectionHelper.GetUnitsNameString(UnitsType, True)
            End Get
        End Property

        Public Property HeaderText() As String
            Get
                Return _HeaderText
            End Get
            Set(ByVal myValue As String)
                _HeaderText = myValue
            End Set
        End Property

        Public ReadOnly Property HeaderTextWithUnits() As String
            Get
                ' Example: HeaderText Length with UnitsText m gives Length, a line feed, then m.
                Return HeaderText & vbLf & UnitsText
            End Get
        End Property

        Public ReadOnly Property HeaderTextWithUnitsShowUnitless() As String
            Get
                ' Differs from HeaderTextWithUnits only in passing False to GetUnitsNameString.
                Return HeaderText & vbLf & cReflectionHelper.GetUnitsNameString(UnitsType, False)
            End Get
        End Property

        Public Property DataGridColumn() As Controls.DataGridTemplateColumn
            Get
                Return _DataGridColumn
            End Get
            Set(ByVal myvalue As DataGridTemplateColumn)
                _DataGridColumn = myvalue
            End Set
        End Property

        ''' <summary>
        ''' Reads the non-public DataGridOwner property by reflection. It is Nothing when no column
        ''' is stored or the column is not yet in a grid.
        ''' </summary>
        Public ReadOnly Property DataGrid() As DataGrid
            Get
                Dim myDataGrid As DataGrid = Nothing
                If DataGridColumn IsNot Nothing Then
                    Dim aPropInfo As System.Reflection.PropertyInfo = DataGridColumn.GetType.GetProperty("DataGridOwner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    Dim oneVariant As Object = aPropInfo.GetValue(DataGridColumn, Nothing)
                    If TypeOf oneVariant Is DataGrid Then
                        myDataGrid = CType(oneVariant, DataGrid)
                    End If
                End If

                Return myDataGrid
            End Get
        End Property

        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    End Class

    ''' <summary>
    ''' Values are AlwaysEnabled 0, AlwaysDisabled 1 and BasedOnModelIsUnlocked 2. ReadOnly is an
    ''' alias of AlwaysDisabled, so every check for AlwaysDisabled also catches ReadOnly.
    ''' </summary>
    Public Enum eEnabledStatus
        AlwaysEnabled
        AlwaysDisabled
        BasedOnModelIsUnlocked
        [ReadOnly] = AlwaysDisabled
    End Enum
#End Region
End Class
