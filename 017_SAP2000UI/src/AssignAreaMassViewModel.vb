' Holds the bindable mass value, apply option and apply command for the area mass dialog. Setters
' raise change notifications, and the command's CanExecute decides when the view lets Apply run.
Namespace SAP2000UI
Partial Public Class AssignAreaMassViewModel
Inherits ViewModelBaseAssign

    ''' <summary>
    ''' Mass value given for project
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Mass As cValueDouble
        Get
            Return _Mass
        End Get
        Set(ByVal value As cValueDouble)
            _Mass = value
            OnPropertyChanged(Function(obj As AssignAreaMassViewModel) obj.Mass)
        End Set
    End Property
    Private _Mass As cValueDouble

    ''' <summary>
    ''' Apply option for the mass
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ApplyOption As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(ByVal value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(Function(obj As AssignAreaMassViewModel) obj.ApplyOption)
            ' DeleteOptionNotSelected is notified together with ApplyOption, so bound controls
            ' update whenever the option changes.
            OnPropertyChanged(Function(obj As AssignAreaMassViewModel) obj.DeleteOptionNotSelected)
        End Set
    End Property
    Private _ApplyOption As eApplyOption

    ''' <summary>
    ''' Provides the command used to apply the requested data.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new delegate is built on each read, so bindings must re-read the property after a
            ' state change.
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property
    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As System.Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Requires an unlocked model and at least one selected area; zero selected areas
            ' disables Apply.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function

    End Class

End Class
End Namespace
