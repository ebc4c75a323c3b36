' Base view model for display forms that can run either modal or nonmodal. The constructor fixes
' the view action once, and the button text, margin and Apply visibility properties read it for
' binding. OK drives the derived class's Apply and SaveSharedData and then closes the window. The
' constructor subscribes to the shared UnitsChanged event, so RemoveEventHandlers must be called
' when the form is done, or the handler stays attached.
Imports System.Windows
Imports ZENLELIX.Core.UI
Namespace SAP2000UI
Public MustInherit Class ViewModelBaseDisplay
    Inherits ViewModelBase

#Region " ViewModelBaseAssign "

    ''' <summary>
    ''' Nested attribute that passes its description to the base attribute and reports
    ''' ViewModelBaseDisplay as its type.
    ''' </summary>
    Public Class cDescriptionAttribute

        Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(ViewModelBaseDisplay)
            End Get
        End Property

    End Class

#End Region

    Public Sub New(ByVal viewAction As eViewAction)

        ' Default is resolved through the overridable DefaultViewAction, which yields Nonmodal
        ' here, so the stored action is never Default.
        If viewAction = eViewAction.Default Then
            viewAction = DefaultViewAction()
        End If

        _ActualViewAction = viewAction
        AddHandler ViewModelBase.UnitsChanged, AddressOf UnitsWereChanged

    End Sub

#Region " Text Properties "

    Public ReadOnly Property CancelButtonText As String
        Get
            If _ActualViewAction = eViewAction.Nonmodal Then
                Return "Close"
            Else
                Return "Cancel"
            End If
        End Get
    End Property

    Public ReadOnly Property CancelButtonMargin As Thickness
        Get
            ' Modal forms add a right margin of 30 beside Cancel; nonmodal forms, which also show
            ' Apply, have none.
            If _ActualViewAction = eViewAction.Nonmodal Then
                Return New Thickness(20, 0, 0, 0)
            Else
                Return New Thickness(20, 0, 30, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ApplyButtonVisibility As Visibility
        Get
            If _ActualViewAction = eViewAction.Nonmodal Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If
        End Get
    End Property

#End Region

    Protected Overrides Function DefaultViewAction() As eViewAction
        Return eViewAction.Nonmodal
    End Function

    Protected MustOverride Sub SaveSharedData()
    Protected MustOverride Sub UpdateApply()
    Protected MustOverride Sub Apply(Optional fromOK As Boolean = False)

    Protected MustOverride Sub UnitsWereChanged()

    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler ViewModelBase.UnitsChanged, AddressOf UnitsWereChanged
    End Sub

    Protected Overrides Sub ShowViewValidationErrorMessage()
        Validation.ShowValidationErrorMessageForTextBoxOKAndApply()
    End Sub

    Protected Overrides Sub OK()
        ' With no view attached, validation is skipped; otherwise a failed validation leaves the
        ' form open and nothing is applied or saved.
        If _View Is Nothing OrElse ValidateView(_View) Then

            Apply(True)
            SaveSharedData()
            ViewCancelled = False

            If _View IsNot Nothing Then
                DirectCast(_View, Windows.Window).Close()
            End If

        End If
    End Sub

End Class
End Namespace
