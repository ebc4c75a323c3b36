' Abstract base for display view models that show load assignments on objects. It keeps a list of
' alive load pattern names and the selected name. Derived classes supply LoadAssignsChanged, which
' reacts to selection or list changes, and LoadExists, which feeds command enabling. ApplyCommand
' and OKCommand are built anew on every read, and their enabled state is fixed from _ObjectsExist
' and LoadExists at that moment. UpdateApply and UpdateOK must therefore be called after either
' changes for bindings to pick up the new state.
Option Strict On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public MustInherit Class ViewModelBaseDisplayObjectLoadAssigns : Inherits ViewModelBaseDisplay

    ''' <summary>
    ''' Backing list, created in both constructors before any refresh, so it is never Nothing.
    ''' </summary>
    Protected _LoadPatternNameList As List(Of String)
    Protected _SelectedLoadPatternName As String
    ''' <summary>
    ''' Not set in this class; together with LoadExists it decides whether Apply and OK are enabled.
    ''' </summary>
    Protected _ObjectsExist As Boolean

#Region " Constructors "

    Sub New()
        MyBase.New(eViewAction.NotSpecified)
        _LoadPatternNameList = New List(Of String)
    End Sub

    Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        _LoadPatternNameList = New List(Of String)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns a new copy on each read, so callers cannot change the internal list, and each change
    ''' notification hands bindings a fresh instance.
    ''' </summary>
    Public ReadOnly Property LoadPatternNameList() As List(Of String)
        Get
            Dim lList As New List(Of String)

            For i As Integer = 0 To _LoadPatternNameList.Count - 1
                lList.Add(_LoadPatternNameList(i))
            Next
            Return lList
        End Get
    End Property

    Public Property SelectedLoadPatternName() As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(ByVal value As String)
            ' Sets the field and calls LoadAssignsChanged, but raises no property-changed
            ' notification for this property.
            _SelectedLoadPatternName = value
            LoadAssignsChanged()
        End Set
    End Property

    Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
        Get
            ' The enabled state is captured here once; the command returned does not follow later
            ' changes.
            Dim lOkToEnable As Boolean = _ObjectsExist AndAlso LoadExists()
            Dim lApplyCommand As New ApplyCommandDelegate(New Action(Sub() Apply()), lOkToEnable)
            Return lApplyCommand
        End Get
    End Property

    Public ReadOnly Property OKCommand() As OKCommandDelegate
        Get
            Dim lOkToEnable As Boolean = _ObjectsExist AndAlso LoadExists()
            Dim lOKCommand As New OKCommandDelegate(New Action(AddressOf Me.OK), lOkToEnable)
            Return lOKCommand
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "ViewModelBaseDisplayObjectLoadAssigns"
        End Get
    End Property

    Public ReadOnly Property txtLoadPatternName As String
        Get
            Return GetTranslation("Load Pattern Name", "ViewModelBaseDisplayObjectLoadAssigns")
        End Get
    End Property

    Public ReadOnly Property txtLoadType As String
        Get
            Return GetTranslation("Load Type", "ViewModelBaseDisplayObjectLoadAssigns")
        End Get
    End Property

    Public ReadOnly Property txtCoordinateSystem As String
        Get
            Return GetTranslation("Coordinate System", "ViewModelBaseDisplayObjectLoadAssigns")
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Reading ApplyCommand builds a command with the current state, and the notification makes
    ''' bindings fetch it again.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayObjectLoadAssigns, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    Protected Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayObjectLoadAssigns, OKCommandDelegate)(Function(obj) obj.OKCommand))
    End Sub

    ''' <summary>
    ''' Rebuilds the list while trying to keep the current selection.
    ''' </summary>
    Protected Sub LoadPatternsChanged()
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub

    Protected MustOverride Sub LoadAssignsChanged()

    ''' <summary>
    ''' GetLoadPatterns fills the count and the one-based array, and entries 1 to NumberLoadPatterns
    ''' are scanned. Only alive patterns are kept, with trimmed names, then sorted. The selection
    ''' stays on desiredSelectedName if it is listed, moves to the first name otherwise, and becomes
    ''' Nothing for an empty list.
    ''' </summary>
    Protected Overridable Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        Dim i As Integer
        _LoadPatternNameList.Clear()
        CallBackDefinitions.GetLoadPatterns(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
        For i = 1 To SAPData.NumberLoadPatterns
            If SAPData.LoadPattern(i).alive Then
                _LoadPatternNameList.Add(Trim(SAPData.LoadPattern(i).Name))
            End If
        Next i
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

        If _LoadPatternNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                _SelectedLoadPatternName = desiredSelectedName
            Else
                _SelectedLoadPatternName = _LoadPatternNameList(0)
            End If
        Else
            _SelectedLoadPatternName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayObjectLoadAssigns, String)(Function(obj) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayObjectLoadAssigns, List(Of String))(Function(obj) obj.LoadPatternNameList))
        LoadAssignsChanged()
    End Sub

    ''' <summary>
    ''' Derived classes report whether a load exists for the current selection; ApplyCommand and
    ''' OKCommand use it for enabling.
    ''' </summary>
    Protected MustOverride Function LoadExists() As Boolean

#End Region

#Region " Enable Classes "

    ''' <summary>
    ''' CanExecute ignores its parameter and returns the value given at construction, so only a new
    ''' instance can change the enabled state.
    ''' </summary>
    Public Class ApplyCommandDelegate : Inherits DelegateCommand

        Private _okToEnable As Boolean

        Sub New(ByVal action As Action, ByVal okToEnable As Boolean)
            MyBase.New(action)
            _okToEnable = okToEnable
        End Sub

        Public Overloads Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _okToEnable
        End Function

    End Class

    ''' <summary>
    ''' Same fixed-state rule as ApplyCommandDelegate, wrapping OK instead of Apply.
    ''' </summary>
    Public Class OKCommandDelegate : Inherits DelegateCommand

        Private _okToEnable As Boolean

        Sub New(ByVal action As Action, ByVal okToEnable As Boolean)
            MyBase.New(action)
            _okToEnable = okToEnable
        End Sub

        Public Overloads Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _okToEnable
        End Function

    End Class

#End Region

End Class
End Namespace
