' Backs a dialog that assigns service and ultimate tensile and compressive resistances to the
' selected frame objects. Two flags record whether service and ultimate values are included. The
' four resistance boxes are wired through SetTextBox against properties of the line-object form
' type, each paired with its last saved value. Apply validates the view, shows a message and stops
' when no frame object is selected, copies all six values into shared fields and hands those
' shared copies to CallBackDefinitions. OK runs Apply and then closes the view. Both commands are
' always enabled, so the selection check exists only inside Apply.
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' View model for assigning frame rating resistances.
''' </summary>
Public Class AssignFrameRatingResistancesViewModel
    Inherits ViewModelBaseAssign
#Region "Fields"

    ''' <summary>
    ''' Each flag has a computed inverse (IsNotService, IsNotUltimate), which is why the setters
    ''' notify two properties.
    ''' </summary>
    Private _IsService As Boolean
    Private _IsUltimate As Boolean
    ''' <summary>
    ''' DoNewActions does not set these. SetTextBox hands each one to SetTextBoxDouble together with
    ''' its shared saved value.
    ''' </summary>
    Private _ServTensileResist As cValueDouble
    Private _ServCompressiveResist As cValueDouble
    Private _UltiTensileResist As cValueDouble
    Private _UltiCompressiveResist As cValueDouble

    ''' <summary>
    ''' Shared by every instance for the life of the process, these remember the last applied
    ''' settings. Both flags start False and all four resistances start at zero. Only SaveSharedData
    ''' writes them.
    ''' </summary>
    Private Shared SavedIsService As Boolean = False
    Private Shared SavedIsUltimate As Boolean = False
    Private Shared SavedServTensileResist As Double = 0
    Private Shared SavedServCompressiveResist As Double = 0
    Private Shared SavedUltiTensileResist As Double = 0
    Private Shared SavedUltiCompressiveResist As Double = 0

#End Region

    Public Sub New()
        MyBase.New(-1)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Both flags are restored before CreateView runs, so the view is built from the remembered
    ''' state. The resistances follow later through SetTextBox.
    ''' </summary>
    Private Sub DoNewActions()
        _IsService = SavedIsService
        _IsUltimate = SavedIsUltimate
        CreateView(ViewEnum.AssignFrameRatingResistances, Nothing)
    End Sub

#Region "User Properties"

    Public Property IsService As Boolean
        Get
            Return _IsService
        End Get
        Set(value As Boolean)
            ' IsNotService has no backing field and is derived from _IsService, so it must be
            ' notified here too or bindings to it would go stale.
            _IsService = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.IsService))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.IsNotService))
        End Set
    End Property

    Public Property IsUltimate As Boolean
        Get
            Return _IsUltimate
        End Get
        Set(value As Boolean)
            ' Same pairing as IsService: IsNotUltimate changes only through this notification.
            _IsUltimate = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.IsUltimate))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.IsNotUltimate))
        End Set
    End Property

    Public Property ServTensileResist As cValueDouble
        Get
            Return _ServTensileResist
        End Get
        Set(value As cValueDouble)
            _ServTensileResist = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.ServTensileResist))
        End Set
    End Property

    Public Property ServCompressiveResist As cValueDouble
        Get
            Return _ServCompressiveResist
        End Get
        Set(value As cValueDouble)
            _ServCompressiveResist = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.ServCompressiveResist))
        End Set
    End Property

    Public Property UltiTensileResist As cValueDouble
        Get
            Return _UltiTensileResist
        End Get
        Set(value As cValueDouble)
            _UltiTensileResist = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.UltiTensileResist))
        End Set
    End Property

    Public Property UltiCompressiveResist As cValueDouble
        Get
            Return _UltiCompressiveResist
        End Get
        Set(value As cValueDouble)
            _UltiCompressiveResist = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.UltiCompressiveResist))
        End Set
    End Property

#End Region

#Region "Interface Properties"

    ''' <summary>
    ''' A new command is built on every read, and its CanExecute is always True, so OK is never
    ''' disabled by the selection.
    ''' </summary>
    Public ReadOnly Property OKCommand As OKCommandDelegate
        Get
            Return New OKCommandDelegate(AddressOf OK)
        End Get
    End Property

    ''' <summary>
    ''' Like OKCommand, this command is always enabled. An empty selection is caught inside Apply
    ''' with a message instead.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            Return New ApplyCommandDelegate(Sub() Apply(False))
        End Get
    End Property
    ''' <summary>
    ''' Pure negation of the flag with no backing field of its own. For example, when _IsService is
    ''' False this returns True.
    ''' </summary>
    Public ReadOnly Property IsNotService As Boolean
        Get
            Return Not _IsService
        End Get
    End Property

    Public ReadOnly Property IsNotUltimate As Boolean
        Get
            Return Not _IsUltimate
        End Get
    End Property

    ''' <summary>
    ''' The label properties below all pass their English wording to GetTranslation.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignFrameRatingResistances"
        End Get
    End Property

    Public ReadOnly Property txtAssignFrameRatingResistances As String
        Get
            Return GetTranslation("Assign Frame Rating Tensile and Compressive Resistances")
        End Get
    End Property

    Public ReadOnly Property txtResistancesSettings As String
        Get
            Return GetTranslation("Resistances Settings")
        End Get
    End Property

    Public ReadOnly Property txtIncludeServiceResist As String
        Get
            Return GetTranslation("Service Resistances")
        End Get
    End Property

    Public ReadOnly Property txtIncludeUltimateResist As String
        Get
            Return GetTranslation("Ultimate Resistances")
        End Get
    End Property

    Public ReadOnly Property txtTensile As String
        Get
            Return GetTranslation("Tensile")
        End Get
    End Property

    Public ReadOnly Property txtCompressive As String
        Get
            Return GetTranslation("Compressive")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignFrameRating
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.AssignFrameRating
        End Get
    End Property

#End Region

#Region "Interface Methods"

    ''' <summary>
    ''' Notifies each of the four resistances. The two flags carry no units and are left out.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(ServTensileResist)
        OnPropertyChanged(UltiTensileResist)
        OnPropertyChanged(ServCompressiveResist)
        OnPropertyChanged(UltiCompressiveResist)
    End Sub

    ''' <summary>
    ''' Counts frame objects, not area objects. Apply compares this count with zero before saving
    ''' anything.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedFrameObjects
    End Function

    ''' <summary>
    ''' Copies both flags and the Value of each resistance. Apply's callback reads these shared
    ''' copies, so this must run before that call.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedIsService = _IsService
        SavedIsUltimate = _IsUltimate
        SavedServTensileResist = _ServTensileResist.Value
        SavedServCompressiveResist = _ServCompressiveResist.Value
        SavedUltiTensileResist = _UltiTensileResist.Value
        SavedUltiCompressiveResist = _UltiCompressiveResist.Value
    End Sub

    ''' <summary>
    ''' ApplyCommand is rebuilt on every read, so announcing the property change lets bindings pick
    ''' up a fresh instance and query CanExecute again.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' The order is validation, then selection, then save. With zero selected frame objects the
    ''' message appears and the method returns before SaveSharedData, so the entered values are not
    ''' remembered for the next dialog. The fromOK flag is not read.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            If NumberSelectedObjects() = 0 Then
                cPgmMsgBox.Display("Please select an item to assign!", MsgBoxStyle.Exclamation, "", False)
                Return
            End If
            SaveSharedData()
            ' All four resistances are passed whatever the flags hold. For example, with both
            ' flags False, the four values are still sent, zero or not.
            CallBackDefinitions.AssignFrameRatingResistances(SavedIsService, SavedIsUltimate, SavedServTensileResist, SavedServCompressiveResist,
                                                            SavedUltiTensileResist, SavedUltiCompressiveResist)
        End If
    End Sub

    ''' <summary>
    ''' Same refresh pattern as UpdateApply, applied to the OK command.
    ''' </summary>
    Protected Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRatingResistancesViewModel) obj.OKCommand))
    End Sub

    ''' <summary>
    ''' Apply reports no outcome, so ViewCancelled is cleared and the view closes even when Apply
    ''' stopped on failed validation or an empty selection.
    ''' </summary>
    Protected Overrides Sub OK()
        Apply(True)
        ViewCancelled = False
        If _View IsNot Nothing Then
            _View.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each of the four resistance names maps to a property on the line-object form type, its
    ''' shared saved value and its backing field. A null box or any other name returns False, and
    ''' True means the name was handled.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If
        Dim origRefViewModel As Type = GetType(CSIMDIForm.SAP2000Form.S_LINEOBJECTS)
        Select Case propertyName
            Case NameOf(ServTensileResist)
                SetTextBoxDouble(oneTextBox, propertyName, origRefViewModel, cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_LINEOBJECTS) obj.ServTensResist), SavedServTensileResist, _ServTensileResist)
                Return True
            Case NameOf(ServCompressiveResist)
                SetTextBoxDouble(oneTextBox, propertyName, origRefViewModel, cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_LINEOBJECTS) obj.ServCompResist), SavedServCompressiveResist, _ServCompressiveResist)
                Return True
            Case NameOf(UltiTensileResist)
                SetTextBoxDouble(oneTextBox, propertyName, origRefViewModel, cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_LINEOBJECTS) obj.UltiTensResist), SavedUltiTensileResist, _UltiTensileResist)
                Return True
            Case NameOf(UltiCompressiveResist)
                SetTextBoxDouble(oneTextBox, propertyName, origRefViewModel, cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_LINEOBJECTS) obj.UltiCompResist), SavedUltiCompressiveResist, _UltiCompressiveResist)
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

#Region "OKCancelCommandDelegate Class"

    Public Class OKCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        ''' <summary>
        ''' Always True, unlike the creep dialogs' command, which checks the model lock and the
        ''' selection count.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
    End Class
#End Region

#Region "ApplyCommandDelegate Class"

    Public Class ApplyCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        ''' <summary>
        ''' Always True as well, which is why Apply performs its own empty-selection check.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
    End Class
#End Region

End Class
End Namespace
