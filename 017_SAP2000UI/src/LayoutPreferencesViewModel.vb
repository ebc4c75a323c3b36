' Backs the layout preferences dialog, opened from the layout lines list, which edits the north
' direction angle and the maximum subtended angle used for curve discretization. SetTextBox binds
' each text box to a strongly typed double built from the current bridge misc parameters. OK
' validates the view and writes both values into the model's misc parameters before closing. The
' parent list dialog only records that preferences were accepted and sends the parameters through
' its callback on its own OK.
Option Strict Off
Option Explicit On


Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX
Imports ZENLELIX.Core.UI.ViewModelBase
Imports CSIMDIForm.SAP2000Form
Imports System.Windows
Imports System.Windows.Controls

Namespace SAP2000UI
Public Class LayoutPreferencesViewModel
    Inherits ViewModelBase

    'Member variables that are not exposed through public properties.  Most will be exposed through strongly typed view models (cValueDouble and cValueString).
    'The converter reference is used extensively in the XAML.
    Private _NorthAngle As ZENLELIX.Core.UI.ViewModelBase.cValueDouble
    Private _MaxSubtendedAngle As ZENLELIX.Core.UI.ViewModelBase.cValueDouble

    ''' <summary>
    ''' Resolves the view action first: Default becomes this class's default (Modify), and View is
    ''' also turned into Modify, so the dialog is always editable. A missing parent throws before
    ''' any view is created. The view is then created with the parent's view passed in.
    ''' </summary>
    Sub New(ByRef parent As LayoutLinesViewModel, Optional viewAction As eViewAction = eViewAction.Default)
        If viewAction = eViewAction.Default Then
            viewAction = DefaultViewAction()
        End If

        'This dialog is always "Modify", but other dialogs win view action of View.  Change it.
        If viewAction = eViewAction.View Then
            viewAction = eViewAction.Modify
        End If

        _ActualViewAction = viewAction

        _Parent = parent

        If _Parent Is Nothing OrElse Not TypeOf _Parent Is LayoutLinesViewModel Then
            Dim message As String = "Parent must be specified and must be of type LayoutLinesViewModel!"
            Throw New cException(message)
        End If

        CreateView(ViewEnum.LayoutPreferences, _Parent.View)

    End Sub


#Region "Public properties exposed to XAML UI"

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "LayoutPreferences"
        End Get
    End Property

    Public ReadOnly Property txtLayoutPreferences As String
        Get
            Return GetTranslation("Layout Preferences")
        End Get
    End Property

    Public ReadOnly Property txtAngle As String
        Get
            Return GetTranslation("Angle")
        End Get
    End Property

    Public ReadOnly Property txtAngleComment As String
        Get
            Return GetTranslation("Angle is measured counterclockwise from the positive Global X axis to the north direction.")
        End Get
    End Property

    Public ReadOnly Property txtCurveDiscretization As String
        Get
            Return GetTranslation("Curve Discretization")
        End Get
    End Property

    Public ReadOnly Property txtMaxSubtendedAngle As String
        Get
            Return GetTranslation("Max Subtended Angle")
        End Get
    End Property

    Public Property NorthAngle As ViewModelBase.cValueDouble
        Get
            Return _NorthAngle
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _NorthAngle = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutPreferencesViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.NorthAngle))
        End Set
    End Property

    Public Property MaxSubtendedAngle As ViewModelBase.cValueDouble
        Get
            Return _MaxSubtendedAngle
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _MaxSubtendedAngle = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutPreferencesViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.MaxSubtendedAngle))
        End Set
    End Property


#End Region

#Region "Command execution methods"

    Protected Overrides Function DefaultViewAction() As eViewAction
        Return eViewAction.Modify
    End Function

    Protected Overrides Sub ShowViewValidationErrorMessage()
        ZENLELIX.Core.UI.Validation.ShowValidationErrorMessageForTextBoxOKOnly()
    End Sub

    Protected Overrides Sub OK()

        ' Nothing is written when validation fails, and the dialog stays open. Without a view, no
        ' validation runs and the values are written directly.
        If _View Is Nothing OrElse ValidateView(_View) Then

            'Update
            SAPData.BridgeMiscParameters.NorthDirAngle = _NorthAngle.Value
            SAPData.BridgeMiscParameters.BridgeCurveMaxSubtendedAngle = _MaxSubtendedAngle.Value

            ViewCancelled = False
            If Not _View Is Nothing Then
                _View.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Called for each bound text box with the bound property name. For the two angle properties it
    ''' wires the box to the matching S_BridgeMiscParameters member, the current model value and the
    ''' backing cValueDouble, and returns True. Any other name, or a Nothing box, returns False so
    ''' the box is not handled here.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean

        If oneTextBox Is Nothing Then Return False

        Dim t As Type = GetType(S_BridgeMiscParameters)

        Select Case propertyName
            Case NameOf(NorthAngle)
                SetTextBoxDouble(oneTextBox, propertyName, t,
                                 cReflectionHelper.GetPropertyName(Of S_BridgeMiscParameters, Double)(
                                     Function(obj) obj.NorthDirAngle),
                                 BridgeMiscParameters.NorthDirAngle, _NorthAngle)
                Return True

            Case NameOf(MaxSubtendedAngle)
                SetTextBoxDouble(oneTextBox, propertyName, t,
                                 cReflectionHelper.GetPropertyName(Of S_BridgeMiscParameters, Double)(
                                     Function(obj) obj.BridgeCurveMaxSubtendedAngle),
                                 BridgeMiscParameters.BridgeCurveMaxSubtendedAngle, _MaxSubtendedAngle)
                Return True

            Case Else
                Return False
        End Select
    End Function
#End Region

End Class
End Namespace
