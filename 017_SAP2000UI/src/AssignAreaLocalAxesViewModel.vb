' Holds the bindable state of the area local axes dialog: the axes type, the angle and the two
' commands. Changing the type raises notifications for every dependent flag and text line, and for
' the advanced command. Both commands are rebuilt on each read, and their CanExecute results
' decide whether the view enables them. An advanced command captures the type current when it was
' built.
Namespace SAP2000UI
Partial Public Class AssignAreaLocalAxesViewModel
Inherits ViewModelBaseAssign

    ''' <summary>
    ''' Localaxes Types
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum eLocalAxesType
        ''' <summary>
        ''' Numbering starts at 1, so the values are 1, 2 and 3, and the field's default of 0
        ''' matches no member until the constructor restores a saved type.
        ''' </summary>
        Standard = 1
        Advanced
        ResetToDefault
    End Enum

    ''' <summary>
    ''' LocalAxesTypes for this ViewModel
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LocalAxesType() As eLocalAxesType
        Get
            Return _LocalAxesType
        End Get
        Set(ByVal value As eLocalAxesType)
            _LocalAxesType = value
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.LocalAxesType)
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.LocalAxesTypeStandardSelected)
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.LocalAxesTypeAdvancedSelected)
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.LocalAxesTypeResetToDefaultSelected)
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.LocalAxesTypeResetToDefaultNotSelected)
            ' DefineAdvancedCommand holds the type from when it was built, so raising the change
            ' on a fresh instance is not enough. The property notification that follows makes
            ' bindings fetch a command carrying the new type.
            DefineAdvancedCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.DefineAdvancedCommand)
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.LocalPlaneTextLine)
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.PlaneVectTextLine1)
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.PlaneVectTextLine2)
        End Set
    End Property
    Private _LocalAxesType As eLocalAxesType

    ''' <summary>
    ''' Angle value given for project
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Angle As cValueDouble
        Get
            Return _Angle
        End Get
        Set(ByVal value As cValueDouble)
            _Angle = value
            OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.Angle)
        End Set
    End Property
    Private _Angle As cValueDouble

    ''' <summary>
    ''' Provides the command used to apply the requested data.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new delegate is built on each read, so CanExecute reflects state at that moment.
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property
    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As System.Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Enabled only when the model is unlocked and at least one area is selected; with zero
            ' selected it returns False.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function

    End Class

    ''' <summary>
    ''' Provides the command used to show the advanced local axes parameters.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DefineAdvancedCommand() As DefineAdvancedCommandDelegate
        Get
            ' Passes the current type, which the delegate keeps for its CanExecute check.
            Return New DefineAdvancedCommandDelegate(Sub() ShowAdvanced(), LocalAxesType)
        End Get
    End Property
    Public Class DefineAdvancedCommandDelegate
        Inherits DelegateCommand

        Private m_LocalAxesType As AssignAreaLocalAxesViewModel.eLocalAxesType

        Public Sub New(ByVal action As System.Action, ByVal localAxesType As AssignAreaLocalAxesViewModel.eLocalAxesType)
            MyBase.New(action)
            m_LocalAxesType = localAxesType
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Returns False for Standard and ResetToDefault, so only the Advanced choice enables
            ' the advanced dialog.
            Return ModelIsUnlockedShared AndAlso _
                m_LocalAxesType = AssignAreaLocalAxesViewModel.eLocalAxesType.Advanced
        End Function

    End Class

End Class
End Namespace
