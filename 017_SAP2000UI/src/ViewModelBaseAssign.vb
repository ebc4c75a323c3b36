Imports System.Windows
Imports ZENLELIX.ZenvoTia.cReflectionHelper

Imports ZENLELIX.Core.UI
Namespace SAP2000UI
''' <summary>
''' Base of the Assign dialogs: Apply (and OK) hand the dialog's assignment to the program through a
''' CallBackDefinitions delegate for the selected objects. Built like ViewModelBaseEdit, its twin for
''' the Edit dialogs.
''' </summary>
Public MustInherit Class ViewModelBaseAssign
    Inherits ViewModelBase

    ''' <summary>
    ''' How an assignment meets what the selected objects already carry.
    ''' </summary>
    Public Enum eApplyOption
        ''' <summary>
        ''' Values are numbered from 1.
        ''' </summary>
        Add = 1
        Replace = 2
        Delete = 3
    End Enum

    ''' <summary>
    ''' Description attribute whose MyType reports ViewModelBaseAssign.
    ''' </summary>
    Public Class cDescriptionAttribute

        Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(ViewModelBaseAssign)
            End Get
        End Property

    End Class

    Public Sub New()
        Me.New(eViewAction.Default)
    End Sub

    ''' <summary>
    ''' Default resolves through DefaultViewAction, which is Nonmodal unless a derived dialog
    ''' overrides it. The three handlers are on shared events, so they keep this dialog referenced
    ''' until RemoveEventHandlers detaches them.
    ''' </summary>
    Public Sub New(ByVal viewAction As eViewAction)

        If viewAction = eViewAction.Default Then
            viewAction = DefaultViewAction()
        End If

        _ActualViewAction = viewAction
        AddHandler ViewModelBase.ModelIsLockedChanged, AddressOf ModelIsLockedWasChanged
        AddHandler ViewModelBase.UnitsChanged, AddressOf UnitsWereChanged
        AddHandler Events.SelectionChanged, AddressOf SelectionWasChanged

    End Sub

    ''' <summary>
    ''' Nothing means Apply may run, and OK uses the same test. When nothing is selected and the
    ''' model is locked, both reasons are given in one message.
    ''' </summary>
    Public ReadOnly Property ReasonApplyButtonIsDisabled As String
        Get
            If NumberSelectedObjects() = 0 AndAlso ModelIsLocked Then
                Return GetTranslation("This item is disabled because no objects are selected, and the model is locked", txtViewModelBaseAssign)
            ElseIf NumberSelectedObjects() = 0 Then
                Return GetTranslation("This item is disabled because no objects are selected", txtViewModelBaseAssign)
            ElseIf ModelIsLocked Then
                Return GetTranslation("This item is disabled because the model is locked", txtViewModelBaseAssign)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' In a nonmodal dialog this button reads Close instead of Cancel.
    ''' </summary>
    Public ReadOnly Property CancelButtonText As String
        Get
            If _ActualViewAction = eViewAction.Nonmodal Then
                Return GetTranslation("Close", txtViewModelBaseAssign)
            Else
                Return GetTranslation("Cancel", txtViewModelBaseAssign)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Apply is shown only for the nonmodal dialog; a modal one offers OK alone.
    ''' </summary>
    Public ReadOnly Property ApplyButtonVisibility As Visibility
        Get
            If _ActualViewAction = eViewAction.Nonmodal Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If
        End Get
    End Property

    ''' <summary>
    ''' Context key passed to GetTranslation for this class's texts.
    ''' </summary>
    Public ReadOnly Property txtViewModelBaseAssign As String
        Get
            Return "ViewModelBaseAssign"
        End Get
    End Property

    Protected Overrides Function DefaultViewAction() As eViewAction
        Return eViewAction.Nonmodal
    End Function

    ''' <summary>
    ''' NumberSelectedObjects feeds ReasonApplyButtonIsDisabled. SaveSharedData is called by
    ''' DoApplyCallBack and OK. UpdateApply runs on selection and lock changes.
    ''' </summary>
    Protected MustOverride Function NumberSelectedObjects() As Integer
    Protected MustOverride Sub SaveSharedData()
    Protected MustOverride Sub UpdateApply()

    ''' <summary>
    ''' Checks the view's entries and hands the assignment to the program (DoApplyCallBack).
    ''' </summary>
    Protected Overridable Sub Apply(Optional fromOK As Boolean = False)
        ' Without a view there is nothing to validate, so the callback runs directly. fromOK is
        ' not read here; overrides can use it.
        If _View Is Nothing OrElse ValidateView(_View) Then
            DoApplyCallBack()
        End If
    End Sub

    ''' <summary>
    ''' Saves the dialog's values and calls the program's Assign callback.
    ''' </summary>
    Protected Overridable Sub DoApplyCallBack()
        ' The base only saves the dialog's values; derived dialogs add the program call after
        ' this.
        SaveSharedData()
    End Sub

    Protected Overridable Sub SelectionWasChanged()
        UpdateApply()
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssign, String)(Function(obj) obj.ReasonApplyButtonIsDisabled))
    End Sub

    ''' <summary>
    ''' The OK command's CanExecute is re-queried first, then Apply and the lock-bound properties
    ''' are refreshed.
    ''' </summary>
    Private Sub ModelIsLockedWasChanged()
        DirectCast(OKCommand, ViewModelBase.DelegateCommand).RaiseCanExecuteChanged()
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssign, OKCommandDelegate)(Function(obj) obj.OKCommand))

        UpdateApply()

        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssign, Boolean)(Function(obj) obj.ModelIsUnlocked))
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssign, Boolean)(Function(obj) obj.ModelIsLocked))
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseAssign, String)(Function(obj) obj.ReasonApplyButtonIsDisabled))
    End Sub

    ''' <summary>
    ''' Empty hook for dialogs that show values in display units.
    ''' </summary>
    Protected Overridable Sub UnitsWereChanged()
    End Sub

    Protected Overrides Sub ShowViewValidationErrorMessage()
        Validation.ShowValidationErrorMessageForTextBoxOKAndApply()
    End Sub

    ''' <summary>
    ''' OK applies the assignment when there is something to assign to, then closes the view.
    ''' </summary>
    Protected Overrides Sub OK()
        ' A failed validation leaves the dialog open. When there is nothing to assign to, the
        ' Apply step is skipped, but the values are still saved and the window closes.
        If _View Is Nothing OrElse ValidateView(_View) Then

            If ReasonApplyButtonIsDisabled Is Nothing Then
                Apply(True)
            End If
            SaveSharedData()
            ViewCancelled = False

            If _View IsNot Nothing Then
                DirectCast(_View, Windows.Window).Close()
            End If

        End If
    End Sub

    Protected Function CheckPointObjectIsValid(index As Integer) As Boolean
        ' Indices start at 1. With NumberPointObjects = 5, index 5 is checked for alive, while 0
        ' and 6 return False. The array is only read inside the range check.
        If index > 0 And index <= SAPData.NumberPointObjects Then
            If SAPData.PointObjects(index).alive Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Detaches the three handlers the constructor attached.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()

        RemoveHandler ViewModelBase.ModelIsLockedChanged, AddressOf ModelIsLockedWasChanged
        RemoveHandler ViewModelBase.UnitsChanged, AddressOf UnitsWereChanged
        RemoveHandler Events.SelectionChanged, AddressOf SelectionWasChanged
    End Sub
End Class
End Namespace
