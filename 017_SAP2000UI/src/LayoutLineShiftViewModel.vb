Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
    '''<summary>Shift Layout Line view model. This holds the view model code for the shift layout line view.</summary>
    Public Class LayoutLineShiftViewModel
        Inherits ViewModelBase

#Region " Enums "

        ''' <summary>Shift options</summary>
        Public Enum eShiftOption
            ''' <summary>Shift by a distance.  All points are shifted (translated) by the same distance, parallel to the original layout line; no changes in shape occur.</summary>
            ''' <remarks>Distance</remarks>            
            Distance = 1
            ''' <summary>Shift to a station.Each shift point is individually shifted to a departure point (always perpendicular to the original layout line). Changes in shape occur to the curve.</summary>
            ''' <remarks>StartingStation</remarks>
            StartingStation = 2
        End Enum

#End Region

#Region " Properties "

        ''' <summary>
        ''' Shared by every instance, so each new screen starts with SavedShiftOption, which is
        ''' Distance unless changed. eShiftOption has no member with value 0, so starting from this
        ''' value keeps the option a named one.
        ''' </summary>
        Private Shared SavedShiftOption As eShiftOption = eShiftOption.Distance
        Private Shared SavedShiftDistance As Double
        Private Shared SavedStartingStation As Double

        Private _ShiftOption As eShiftOption
        Public Property ShiftOption() As eShiftOption
            Get
                Return _ShiftOption
            End Get
            Set(ByVal value As eShiftOption)
                _ShiftOption = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineShiftViewModel, eShiftOption)(Function(obj As LayoutLineShiftViewModel) obj.ShiftOption))
            End Set
        End Property

        Private _ShiftDistance As cValueDouble
        Public Property ShiftDistance() As cValueDouble
            Get
                Return _ShiftDistance
            End Get
            Set(ByVal value As cValueDouble)
                _ShiftDistance = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineShiftViewModel, cValueDouble)(Function(obj As LayoutLineShiftViewModel) obj.ShiftDistance))
            End Set
        End Property

        Private _StartingStation As cValueDouble
        Public Property StartingStation() As cValueDouble
            Get
                Return _StartingStation
            End Get
            Set(ByVal value As cValueDouble)
                _StartingStation = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineShiftViewModel, cValueDouble)(Function(obj As LayoutLineShiftViewModel) obj.StartingStation))
            End Set
        End Property

#End Region

#Region " Constructor "

        Public Sub New()
            Me.New(eViewAction.Default)
        End Sub

        ''' <summary>
        ''' Default resolves to Modal and Modeless is turned into Modal, so this screen always opens
        ''' modally.
        ''' </summary>
        Public Sub New(ByVal viewAction As eViewAction)
            If viewAction = eViewAction.Default Then
                viewAction = DefaultViewAction()
            End If
            If viewAction = eViewAction.Modeless Then
                viewAction = eViewAction.Modal
            End If
            _ActualViewAction = viewAction
            DoNewActions()
        End Sub

#End Region

#Region " New "

        Private Sub DoNewActions()

            ' Set through the field, so no change notification fires during construction.
            ' ShiftDistance and StartingStation are left as Nothing here.
            _ShiftOption = SavedShiftOption

        End Sub

#End Region

#Region " View Action "

        Protected Overrides Function DefaultViewAction() As eViewAction
            Return eViewAction.Modal
        End Function

#End Region

#Region " Show view "


#End Region

#Region " View Commands "

        Protected Overrides Sub ShowViewValidationErrorMessage()
            Validation.ShowValidationErrorMessageForTextBoxOKOnly()
        End Sub

#End Region

    End Class

End Namespace
