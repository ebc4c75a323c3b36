' Backs the Layout Lines list dialog. It loads the model's bridge layout lines through callbacks
' into a cloned working list, and child dialogs add, copy, modify and delete entries in that list.
' The whole list is written back to the model only when OK runs. Deleted lines are not removed but
' marked not alive, so indexes into the working list stay stable and every scan filters on alive.
' The Name getter rebuilds the sorted visible name list and caches it for Delete, while
' CurrentName and SetCurrentListIndex map the selected name back to an index in the unsorted
' working list.
Option Strict Off
Option Explicit On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm.SAP2000Form
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
Public Class LayoutLinesViewModel
    Inherits ViewModelBaseDefine

    'Member variables that are not exposed through public properties.
    Private _LayoutLines As New List(Of S_BridgeLayout)
    ''' <summary>
    ''' Set when the preferences dialog is accepted. OK uses it to decide whether the bridge misc
    ''' parameters are sent back through the callback.
    ''' </summary>
    Private _PreferencesSet As Boolean

    Public Sub New()
        MyBase.New(eViewAction.Default)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Runs from both constructors. It fetches the layout lines and misc parameters, clones each
    ''' line into the working list and selects the first alive line. The flag stops selection after
    ''' the first hit. The model array is read from index 1, so for 3 lines LayoutLine(1..3) land at
    ''' working indexes 0..2, hence i - 1.
    ''' </summary>
    Private Sub DoNewActions()
        Dim i As Integer

        CallBackDefinitions.GetLayoutLines(NumberLayoutLines, LayoutLine)
        CallBackDefinitions.GetBridgeMiscParameters(BridgeMiscParameters)

        For i = 1 To NumberLayoutLines
            _LayoutLines.Add(LayoutLine(i).Clone())
            With _LayoutLines(i - 1)
                If Not aliveFoundDuringInitialization Then
                    If .alive Then
                        aliveFoundDuringInitialization = True
                        _SelectedName = .name
                        SetCurrentListIndex()
                    End If
                End If
            End With
        Next i

        ' The view is created last, so the list and the selection are ready before it binds.
        CreateView(ViewEnum.LayoutLines)

    End Sub

#Region "Public properties exposed to XAML UI"

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "LayoutLines"
        End Get
    End Property

    Public ReadOnly Property txtLayoutLines As String
        Get
            Return GetTranslation("Layout Lines")
        End Get
    End Property

    Public ReadOnly Property txtAddNew As String
        Get
            Return GetTranslation("Add New...")
        End Get
    End Property

    Public ReadOnly Property txtAddNewFromGenRefLine As String
        Get
            Return GetTranslation("Add New from Gen Ref Line...")
        End Get
    End Property

    Public ReadOnly Property txtAddCopy As String
        Get
            Return GetTranslation("Add Copy...")
        End Get
    End Property

    Public ReadOnly Property txtModifyShow As String
        Get
            Return GetTranslation("Modify/Show...")
        End Get
    End Property

    Public ReadOnly Property txtDelete As String
        Get
            Return GetTranslation("Delete")
        End Get
    End Property

    Public ReadOnly Property txtSetPreferences As String
        Get
            Return GetTranslation("Set Preferences...")
        End Get
    End Property


    Public ReadOnly Property txtOK As String
        Get
            Return GetTranslation("OK")
        End Get
    End Property

    Public ReadOnly Property txtCancel As String
        Get
            Return GetTranslation("Cancel")
        End Get
    End Property

    Public ReadOnly Property LayoutLines As List(Of S_BridgeLayout)
        Get
            Return _LayoutLines
        End Get
    End Property

    'View will bind to property Name to populate the listbox with names of loads currently defined
    Public ReadOnly Property Name As List(Of String)
        Get
            ' Collects alive names only, updates CurrentListCount and sorts the names. It then
            ' copies the sorted result into savedNameList, which Delete uses to pick the neighbor
            ' of a removed name. Because the list is sorted, its positions do not match indexes
            ' into _LayoutLines.
            Dim i As Integer
            Dim a As New List(Of String)

            For i = 0 To _LayoutLines.Count - 1
                If _LayoutLines(i).alive Then
                    a.Add(_LayoutLines(i).name)
                End If
            Next i

            _CurrentListCount = a.Count
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLinesViewModel, Integer)(Function(obj) obj.CurrentListCount))

            'Sort the list box content
            fFormBaseZero.SortListBoxLabels(a)

            'Save the name list
            savedNameList.Clear()
            For i = 0 To a.Count - 1
                savedNameList.Add(a(i))
            Next i

            Return a
        End Get
    End Property

    'Bound to the separate listbox control, CurrentName will keep track of which item in the listbox is selected
    Public Property CurrentName() As String
        Get
            Return _SelectedName
        End Get
        Set(ByVal value As String)
            ' Setting the name re-derives CurrentListIndex from it, so every assignment keeps the
            ' index in step; an unknown or empty name gives -1.
            _SelectedName = value
            SetCurrentListIndex()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLinesViewModel, String)(Function(obj) obj.CurrentName))
        End Set
    End Property

    Public ReadOnly Property GenRefLinesExist As Boolean
        Get
            Return CallBackDefinitions.GenRefLineExistsForLayoutLine()
        End Get
    End Property

    Public ReadOnly Property ReasonAddNewFromGenRefLineIsDisabled As String
        Get

            ' Tooltip text for the disabled command; the locked-model reason takes precedence over
            ' the no-reference-lines reason.
            If ModelIsLocked Then
                Return GetTranslation("This item is disabled because the model is locked.", "Common")
            Else
                Return GetTranslation("This item is disabled because there are no general reference lines defined that can be converted to layout lines.")
            End If
        End Get
    End Property

    Public ReadOnly Property AddNewFromGenRefLineCommand As OKCommandDelegate
        Get
            Return New OKCommandDelegate(AddressOf AddNewFromGeneralReferenceLine)
        End Get
    End Property

    Public ReadOnly Property SetPreferencesCommand As SetPreferencesCommandDelegate
        Get
            Return New SetPreferencesCommandDelegate(AddressOf SetPreferences)
        End Get
    End Property

#End Region

#Region "Command delegate extensions"
    'Commands 
    Public Class SetPreferencesCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' No condition is checked, so the command is always enabled.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function

    End Class
#End Region

#Region "Command execution methods"
    'Methods to execute commands.  These were called in Click event handlers on the form prior to MVVM revamp
    Protected Overrides Sub AddNew()
        ' Starts from an initialized line with a default name and alive set, edits it in the data
        ' dialog, and appends it only if accepted.
        Dim oneLayoutLine As S_BridgeLayout

        oneLayoutLine = Nothing

        CallBackDefinitions.GetInitializedLayoutLine(oneLayoutLine)
        oneLayoutLine.name = GetDefaultName()
        oneLayoutLine.alive = True

        ' -1 means no existing line is being edited, so DuplicateName compares the new name
        ' against every line.
        currentlyEditingThisItem = -1

        Dim dataView As New LayoutLineDataViewModel(Me, oneLayoutLine, _ActualViewAction)

        'Update
        If Not dataView.ViewCancelled OrElse _ActualViewAction = eViewAction.None Then
            _LayoutLines.Add(dataView.OneLayoutLine.Clone)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLinesViewModel, List(Of String))(Function(obj) obj.Name))
            CurrentName = dataView.OneLayoutLine.name
        End If

    End Sub

    Protected Sub AddNewFromGeneralReferenceLine()

        Dim oneLayoutLine As S_BridgeLayout
        Dim success As Boolean

        ' The reference-line form fills oneLayoutLine, and the data dialog is opened with it only
        ' on success.
        success = CallBackDefinitions.ShowLayoutLineFromGenRefLineForm(oneLayoutLine)

        currentlyEditingThisItem = -1

        If success Then
            Dim dataView As New LayoutLineDataViewModel(Me, oneLayoutLine, _ActualViewAction)

            'Update
            If Not dataView.ViewCancelled OrElse _ActualViewAction = eViewAction.None Then
                _LayoutLines.Add(dataView.OneLayoutLine.Clone)
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLinesViewModel, List(Of String))(Function(obj) obj.Name))
                CurrentName = dataView.OneLayoutLine.name
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the current line under a fresh default name and appends the copy, leaving the
    ''' original entry unchanged.
    ''' </summary>
    Protected Overrides Sub AddCopy()
        Dim oneLayoutLine As S_BridgeLayout
        ' Add Copy, as Modify/Show, is enabled only while a line is current (see ViewModelBaseDefine).
        oneLayoutLine = _LayoutLines(_CurrentListIndex).Clone()
        oneLayoutLine.name = GetDefaultName()

        currentlyEditingThisItem = -1

        'Launch modify view
        Dim dataView As New LayoutLineDataViewModel(Me, oneLayoutLine, _ActualViewAction)

        'Update
        If Not dataView.ViewCancelled OrElse _ActualViewAction = eViewAction.None Then
            _LayoutLines.Add(dataView.OneLayoutLine.Clone)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLinesViewModel, List(Of String))(Function(obj) obj.Name))
            CurrentName = dataView.OneLayoutLine.name
        End If

    End Sub

    Protected Overrides Sub ModifyShow()
        Dim oneLayoutLine As S_BridgeLayout
        oneLayoutLine = _LayoutLines(_CurrentListIndex).Clone()
        ' Marks the edited index so DuplicateName skips this line and does not report its own
        ' unchanged name as a duplicate.
        currentlyEditingThisItem = _CurrentListIndex

        'Launch modify view
        Dim dataView As New LayoutLineDataViewModel(Me, oneLayoutLine, _ActualViewAction)

        'Update
        If Not dataView.ViewCancelled OrElse _ActualViewAction = eViewAction.None Then
            ' Replaces the entry in place, so its index and position in the list stay the same.
            _LayoutLines(_CurrentListIndex) = dataView.OneLayoutLine.Clone
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLinesViewModel, List(Of String))(Function(obj) obj.Name))
            CurrentName = dataView.OneLayoutLine.name
        End If
    End Sub

    Protected Overrides Sub Delete()

        ' The index is -1 when nothing is selected, in which case nothing happens.
        If _CurrentListIndex >= 0 Then
            Dim oneLayoutLine As S_BridgeLayout
            Dim newCurrentName As String

            ' The model check runs only for lines within NumberLayoutLines, which is refreshed
            ' only in OK, and uses a 1-based index. With 3 loaded lines, a line added this session
            ' sits at index 3, giving 4 <= 3, so the check is skipped.
            If _CurrentListIndex + 1 <= NumberLayoutLines Then
                Dim message As String = ""
                If CallBackDefinitions.OKToDeleteLayoutLine(_CurrentListIndex + 1, message) = False Then
                    cPgmMsgBox.Display(String.Format(GetTranslation("Can not delete the layout line named {0}!"), _SelectedName) & Space(2) & message, MsgBoxStyle.Exclamation)
                    Return
                End If
            End If

            ' With view action None the confirmation is skipped; otherwise any answer except No
            ' proceeds.
            If _ActualViewAction = eViewAction.None OrElse cPgmMsgBox.Display(String.Format(GetTranslation("OK to delete layout line {0}?"), _SelectedName), MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
                ' The entry is marked not alive rather than removed, so other indexes stay valid.
                ' It is copied out, changed and written back into the list.
                oneLayoutLine = _LayoutLines(_CurrentListIndex)
                oneLayoutLine.alive = False
                _LayoutLines(_CurrentListIndex) = oneLayoutLine

                'Update the current name so that the listbox keeps up with the current list
                newCurrentName = ""
                ' Picks the next name in the sorted savedNameList, or the previous one when the
                ' deleted name was last. For [A, B, C], deleting B selects C and deleting C
                ' selects B. With one name left the selection becomes empty and the index becomes
                ' -1.
                If savedNameList.Count > 1 Then
                    For i = 0 To savedNameList.Count - 1
                        If StrCompX(_SelectedName, savedNameList(i), CompareMethod.Text) = 0 Then
                            If i < savedNameList.Count - 1 Then
                                newCurrentName = savedNameList(i + 1)
                                Exit For
                            ElseIf i > 0 Then
                                newCurrentName = savedNameList(i - 1)
                                Exit For
                            Else
                                newCurrentName = ""
                                Exit For
                            End If
                        End If
                    Next i
                End If

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLinesViewModel, List(Of String))(Function(obj) obj.Name))
                CurrentName = newCurrentName
            End If

        End If
    End Sub


    Protected Sub SetPreferences()

        ' The preferences dialog writes its values into the model's misc parameters in its own OK.
        ' Here only the flag is set, so this dialog's OK also sends them through the callback.
        Dim Response As New LayoutPreferencesViewModel(Me, _ActualViewAction)

        'Update
        If Not Response.ViewCancelled OrElse _ActualViewAction = eViewAction.None Then
            _PreferencesSet = True
        End If

    End Sub

    Protected Overrides Sub ShowTable()
        Throw New NotImplementedException("Show table is not available")
    End Sub

    Protected Overrides Sub OK()
        Dim i As Integer

        ' The count includes lines marked not alive, so deleted lines are written back with alive
        ' False.
        NumberLayoutLines = _LayoutLines.Count

        ' The model array is grown when too small and filled from index 1, matching how
        ' DoNewActions read it. For example, 4 working lines need UBound of at least 4 and go to
        ' slots 1..4.
        If NumberLayoutLines > UBound(SAPData.LayoutLine) Then
            ReDim Preserve SAPData.LayoutLine(NumberLayoutLines)
        End If

        For i = 0 To _LayoutLines.Count - 1
            SAPData.LayoutLine(i + 1) = _LayoutLines(i).Clone()
        Next i

        If _PreferencesSet Then
            CallBackDefinitions.SetBridgeMiscParameters(BridgeMiscParameters)
        End If

        CallBackDefinitions.SetLayoutLines(NumberLayoutLines, LayoutLine)

        ViewCancelled = False
        ' The view may be Nothing, so closing is conditional. LayoutLinesChanged is raised last,
        ' after the model has been updated.
        If Not _View Is Nothing Then
            _View.Close()
        End If
        Events.RaiseOneEvent(Events.eEvent.LayoutLinesChanged)
    End Sub

#End Region

#Region "Public method to catch naming conflicts"
    'This method must be public so that the Layout Line data view can use it.
    Public Overrides Function DuplicateName(ByVal proposedName As String, Optional showMessage As Boolean = True) As Boolean
        ' Case-insensitive match against alive lines only, so names of deleted lines can be
        ' reused, and the line at currentlyEditingThisItem is skipped. It returns True on the
        ' first match and shows a message unless showMessage is False.
        Dim i As Integer

        For i = 0 To LayoutLines.Count - 1
            If i <> currentlyEditingThisItem Then
                With _LayoutLines(i)
                    If .alive Then
                        If StrCompX(.name, proposedName, CompareMethod.Text) = 0 Then
                            If showMessage Then
                                MsgBox(String.Format(GetTranslation("{0} is a duplicate name!", "Common"), proposedName))
                            End If
                            Return True
                        End If
                    End If
                End With
            End If
        Next i

        Return False
    End Function
#End Region

#Region "Methods needed for smooth executation"
    Protected Overrides Function GetDefaultNameRoot() As String
        ' Root passed to the base class, which builds default names for new and copied lines
        ' through GetDefaultName.
        Return "BLL"
    End Function

    Protected Overloads Overrides Sub SetCurrentListIndex()
        ' Finds the first alive entry with a case-insensitive name match, or -1 when none matches, as
        ' after deleting the last name.
        Dim i As Integer
        For i = 0 To _LayoutLines.Count - 1
            If _LayoutLines(i).alive AndAlso StrCompX(_SelectedName, _LayoutLines(i).name, CompareMethod.Text) = 0 Then
                CurrentListIndex = i
                Exit Sub
            End If
        Next i
        CurrentListIndex = -1
    End Sub
#End Region

End Class
End Namespace
