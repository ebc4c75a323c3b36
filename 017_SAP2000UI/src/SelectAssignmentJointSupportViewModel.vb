' Backs a dialog that selects or deselects joints by their support assignments, using a coordinate
' system, six degree-of-freedom flags and six flags for which support kinds to include. On
' construction the Shared Saved values are copied into instance fields, the coordinate system list
' is filled through a callback, and the view is created. SelectNow copies the instance fields back
' into the Saved fields and passes them to the selection callback with a deselect flag. Because
' the Saved fields are Shared, the choices made in one dialog become the starting values of the
' next. The coordinate system list is rebuilt whenever CoordSystemsChanged fires, and the current
' choice is kept if that name is still listed.
Option Explicit On
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class SelectAssignmentJointSupportViewModel
    Inherits ViewModelBaseSelect

    ''' <summary>
    ''' Names offered in the dialog. UpdateCoordSystemNameList rebuilds this list in place, and
    ''' callers only ever see a copy through CoordSystemNameList.
    ''' </summary>
    Private _CoordSystemNameList As New List(Of String)
    ''' <summary>
    ''' The chosen system name, which the six label properties compare with _LocalText. It becomes
    ''' Nothing when the rebuilt list is empty.
    ''' </summary>
    Private _SelectedCoordSystemName As String
    ''' <summary>
    ''' Per-instance working copies of the dialog's options. The public properties edit them, and
    ''' only SaveSharedData writes them to the Shared Saved fields.
    ''' </summary>
    Private _U1 As Boolean
    Private _U2 As Boolean
    Private _U3 As Boolean
    Private _R1 As Boolean
    Private _R2 As Boolean
    Private _R3 As Boolean
    Private _IncludeRestraints As Boolean
    Private _IncludeJointSprings As Boolean
    Private _IncludeLineSprings As Boolean
    Private _IncludeAreaSprings As Boolean
    Private _IncludeSolidSprings As Boolean
    Private _IncludeOneJointLinks As Boolean
    ''' <summary>
    ''' These Shared fields carry the last used choices from one instance to the next. The name
    ''' starts empty, so the first list update cannot match it and falls back to the Joint Local
    ''' entry. The flags start True, which matches ResetFormToDefaultValues.
    ''' </summary>
    Private Shared SavedSelectedCoordSystemName As String = ""
    Private Shared SavedU1 As Boolean = True
    Private Shared SavedU2 As Boolean = True
    Private Shared SavedU3 As Boolean = True
    Private Shared SavedR1 As Boolean = True
    Private Shared SavedR2 As Boolean = True
    Private Shared SavedR3 As Boolean = True
    Private Shared SavedIncludeRestraints As Boolean = True
    Private Shared SavedIncludeJointSprings As Boolean = True
    Private Shared SavedIncludeLineSprings As Boolean = True
    Private Shared SavedIncludeAreaSprings As Boolean = True
    Private Shared SavedIncludeSolidSprings As Boolean = True
    Private Shared SavedIncludeOneJointLinks As Boolean = True
    ''' <summary>
    ''' Pseudo system name that UpdateCoordSystemNameList adds to every rebuilt list. When it is
    ''' selected, the DOF labels use numbered local wording (U1) instead of axis letters (Ux).
    ''' </summary>
    Private _LocalText As String = "Joint Local"

    ''' <summary>
    ''' Without an argument the base receives eViewAction.NotSpecified. Both constructors then run
    ''' the same setup.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions
    End Sub

    ''' <summary>
    ''' The order matters. First the Saved values are copied in, then the list update may replace
    ''' the copied name with one that still exists, then the view is created from populated fields,
    ''' and last this instance subscribes to coordinate system changes.
    ''' </summary>
    Private Sub DoNewActions()
        ' This name is provisional. UpdateCoordSystemNameList is called below without a desired
        ' name, so it keeps this saved name only if that system is still listed.
        _SelectedCoordSystemName = SavedSelectedCoordSystemName
        _U1 = SavedU1
        _U2 = SavedU2
        _U3 = SavedU3
        _R1 = SavedR1
        _R2 = SavedR2
        _R3 = SavedR3
        _IncludeRestraints = SavedIncludeRestraints
        _IncludeJointSprings = SavedIncludeJointSprings
        _IncludeLineSprings = SavedIncludeLineSprings
        _IncludeAreaSprings = SavedIncludeAreaSprings
        _IncludeSolidSprings = SavedIncludeSolidSprings
        _IncludeOneJointLinks = SavedIncludeOneJointLinks
        ' Called with no argument, so the selection priority starts from
        ' SavedSelectedCoordSystemName.
        UpdateCoordSystemNameList
        CreateView(ViewEnum.SelectAssignmentJointSupport, Nothing)
        ' Each later change to the coordinate systems rebuilds this instance's list through
        ' CoordSystemsChanged.
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' Returns a new list on every read, so a caller that adds or removes entries leaves the
    ''' internal list unchanged. The view sees new contents only after a change notification for
    ''' this property.
    ''' </summary>
    Public ReadOnly Property CoordSystemNameList As List(Of String)
        Get
            Dim localList As New List(Of String)
            For i As Integer = 0 To _CoordSystemNameList.Count - 1
                localList.Add(_CoordSystemNameList.Item(i))
            Next
            Return localList
        End Get
    End Property

    ''' <summary>
    ''' The setter does not check that the value is in CoordSystemNameList.
    ''' </summary>
    Public Property SelectedCoordSystemName As String
        Get
            Return _SelectedCoordSystemName
        End Get
        Set(value As String)
            _SelectedCoordSystemName = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.SelectedCoordSystemName))
            ' A new system can switch the six DOF labels between local and axis wording, so their
            ' notifications are raised along with the name's.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U1Text))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U2Text))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U3Text))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R1Text))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R2Text))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R3Text))
        End Set
    End Property

    ''' <summary>
    ''' U1, U2, U3, R1, R2 and R3 are passed to the selection callback in that order. Their setters
    ''' only store the value and notify.
    ''' </summary>
    Public Property U1 As Boolean
        Get
            Return _U1
        End Get
        Set(value As Boolean)
            _U1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U1))
        End Set
    End Property

    Public Property U2 As Boolean
        Get
            Return _U2
        End Get
        Set(value As Boolean)
            _U2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U2))
        End Set
    End Property

    Public Property U3 As Boolean
        Get
            Return _U3
        End Get
        Set(value As Boolean)
            _U3 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U3))
        End Set
    End Property

    Public Property R1 As Boolean
        Get
            Return _R1
        End Get
        Set(value As Boolean)
            _R1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R1))
        End Set
    End Property

    Public Property R2 As Boolean
        Get
            Return _R2
        End Get
        Set(value As Boolean)
            _R2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R2))
        End Set
    End Property

    Public Property R3 As Boolean
        Get
            Return _R3
        End Get
        Set(value As Boolean)
            _R3 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R3))
        End Set
    End Property

    ''' <summary>
    ''' The six Include flags follow the DOF flags in the callback's argument list, in field order.
    ''' Like the DOF setters, they only store and notify.
    ''' </summary>
    Public Property IncludeRestraints As Boolean
        Get
            Return _IncludeRestraints
        End Get
        Set(value As Boolean)
            _IncludeRestraints = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeRestraints))
        End Set
    End Property

    Public Property IncludeJointSprings As Boolean
        Get
            Return _IncludeJointSprings
        End Get
        Set(value As Boolean)
            _IncludeJointSprings = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeJointSprings))
        End Set
    End Property

    Public Property IncludeLineSprings As Boolean
        Get
            Return _IncludeLineSprings
        End Get
        Set(value As Boolean)
            _IncludeLineSprings = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeLineSprings))
        End Set
    End Property

    Public Property IncludeAreaSprings As Boolean
        Get
            Return _IncludeAreaSprings
        End Get
        Set(value As Boolean)
            _IncludeAreaSprings = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeAreaSprings))
        End Set
    End Property

    Public Property IncludeSolidSprings As Boolean
        Get
            Return _IncludeSolidSprings
        End Get
        Set(value As Boolean)
            _IncludeSolidSprings = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeSolidSprings))
        End Set
    End Property

    Public Property IncludeOneJointLinks As Boolean
        Get
            Return _IncludeOneJointLinks
        End Get
        Set(value As Boolean)
            _IncludeOneJointLinks = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeOneJointLinks))
        End Set
    End Property

    ''' <summary>
    ''' Example: with "Joint Local" selected this returns the translation of "U1", and with any
    ''' other name it returns "Ux". The match uses CompareMethod.Text.
    ''' </summary>
    Public ReadOnly Property U1Text As String
        Get
            If StrCompX(_SelectedCoordSystemName, _LocalText, CompareMethod.Text) = 0 Then
                Return GetTranslation("U1")
            Else
                Return GetTranslation("Ux")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as U1Text, giving U2 for Joint Local and Uy otherwise.
    ''' </summary>
    Public ReadOnly Property U2Text As String
        Get
            If StrCompX(_SelectedCoordSystemName, _LocalText, CompareMethod.Text) = 0 Then
                Return GetTranslation("U2")
            Else
                Return GetTranslation("Uy")
            End If
        End Get
    End Property

    Public ReadOnly Property U3Text As String
        Get
            If StrCompX(_SelectedCoordSystemName, _LocalText, CompareMethod.Text) = 0 Then
                Return GetTranslation("U3")
            Else
                Return GetTranslation("Uz")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The rotation labels follow the same rule, giving R1/R2/R3 for Joint Local and Rx/Ry/Rz
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property R1Text As String
        Get
            If StrCompX(_SelectedCoordSystemName, _LocalText, CompareMethod.Text) = 0 Then
                Return GetTranslation("R1")
            Else
                Return GetTranslation("Rx")
            End If
        End Get
    End Property

    Public ReadOnly Property R2Text As String
        Get
            If StrCompX(_SelectedCoordSystemName, _LocalText, CompareMethod.Text) = 0 Then
                Return GetTranslation("R2")
            Else
                Return GetTranslation("Ry")
            End If
        End Get
    End Property

    Public ReadOnly Property R3Text As String
        Get
            If StrCompX(_SelectedCoordSystemName, _LocalText, CompareMethod.Text) = 0 Then
                Return GetTranslation("R3")
            Else
                Return GetTranslation("Rz")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "SelectSupportedJoints"
        End Get
    End Property

    '''<summary>Text Select Supported Joints</summary>
    Public ReadOnly Property [txtSelectSupportedJoints] As String
        Get
            ' Each txt property passes its English phrase to GetTranslation and returns the
            ' result.
            Return GetTranslation("Select Supported Joints")
        End Get
    End Property

    '''<summary>Text Coordinate System</summary>
    Public ReadOnly Property [txtCoordinateSystem] As String
        Get
            Return GetTranslation("Coordinate System")
        End Get
    End Property

    '''<summary>Text Supported DOFs</summary>
    Public ReadOnly Property [txtSupportedDOFs] As String
        Get
            Return GetTranslation("Supported DOFs")
        End Get
    End Property

    '''<summary>Text Include in Selection</summary>
    Public ReadOnly Property [txtIncludeinSelection] As String
        Get
            Return GetTranslation("Include in Selection")
        End Get
    End Property

    '''<summary>Text Restraints</summary>
    Public ReadOnly Property [txtRestraints] As String
        Get
            Return GetTranslation("Restraints")
        End Get
    End Property

    ''' <summary>
    ''' Label for the joint springs option, looked up the same way as the other txt properties.
    ''' </summary>
    Public ReadOnly Property txtJointSprings As String
        Get
            Return GetTranslation("Joint Springs")
        End Get
    End Property

    '''<summary>Text Line Spring Support Joints</summary>
    Public ReadOnly Property [txtLineSpringSupportJoints] As String
        Get
            Return GetTranslation("Line Spring Support Joints")
        End Get
    End Property

    '''<summary>Text Area Spring Support Joints</summary>
    Public ReadOnly Property [txtAreaSpringSupportJoints] As String
        Get
            Return GetTranslation("Area Spring Support Joints")
        End Get
    End Property

    '''<summary>Text Solid Spring Support Joints</summary>
    Public ReadOnly Property [txtSolidSpringSupportJoints] As String
        Get
            Return GetTranslation("Solid Spring Support Joints")
        End Get
    End Property

    '''<summary>Text One-Joint Links</summary>
    Public ReadOnly Property [txtOneJointLinks] As String
        Get
            Return GetTranslation("One-Joint Links")
        End Get
    End Property

    ''' <summary>
    ''' Both help overrides return the topic named SelectAssignmentJointSupport in their own
    ''' enumeration.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.SelectAssignmentJointSupport
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.SelectAssignmentJointSupport
        End Get
    End Property
#End Region

    ''' <summary>
    ''' SaveSharedData runs first, so the Saved fields already hold this dialog's current values
    ''' when they are passed to the callback. Those choices also stay as defaults for the next
    ''' instance.
    ''' </summary>
    Protected Overrides Sub SelectNow(ByVal selectOption As eSelectOption)
        SaveSharedData()
        Dim deselect As Boolean
        ' Only eSelectOption.IsDeselect makes this a deselect. Every other option selects.
        If selectOption = eSelectOption.IsDeselect Then
            deselect = True
        Else
            deselect = False
        End If
        ' Arguments in order: the system name, then U1, U2, U3, R1, R2, R3, then Restraints,
        ' JointSprings, LineSprings, AreaSprings, SolidSprings, OneJointLinks, and last the
        ' deselect flag.
        CallBackDefinitions.SelectByAssignmentJointSupport(SavedSelectedCoordSystemName, SavedU1, SavedU2, SavedU3, SavedR1, SavedR2, SavedR3, SavedIncludeRestraints, SavedIncludeJointSprings, SavedIncludeLineSprings, SavedIncludeAreaSprings, SavedIncludeSolidSprings, SavedIncludeOneJointLinks, deselect)
    End Sub

    ''' <summary>
    ''' Writes the fields directly and so bypasses the setters. For that reason every affected
    ''' property's notification is raised explicitly below. The Saved fields stay unchanged until
    ''' SaveSharedData runs.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()
        ' _LocalText is added on every list rebuild, so this default name is a listed choice.
        _SelectedCoordSystemName = _LocalText
        _U1 = True
        _U2 = True
        _U3 = True
        _R1 = True
        _R2 = True
        _R3 = True
        _IncludeRestraints = True
        _IncludeJointSprings = True
        _IncludeLineSprings = True
        _IncludeAreaSprings = True
        _IncludeSolidSprings = True
        _IncludeOneJointLinks = True
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.SelectedCoordSystemName))
        ' The selection returns to Joint Local, which can switch the six labels to numbered
        ' wording, so their notifications are needed too.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U1Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U2Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U3Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R1Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R2Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R3Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U3))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R3))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeRestraints))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeJointSprings))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeLineSprings))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeAreaSprings))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeSolidSprings))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.IncludeOneJointLinks))
    End Sub

    ''' <summary>
    ''' Apart from the field initializers, this is the only place where the class writes the Shared
    ''' Saved fields.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedCoordSystemName = _SelectedCoordSystemName
        SavedU1 = _U1
        SavedU2 = _U2
        SavedU3 = _U3
        SavedR1 = _R1
        SavedR2 = _R2
        SavedR3 = _R3
        SavedIncludeRestraints = _IncludeRestraints
        SavedIncludeJointSprings = _IncludeJointSprings
        SavedIncludeLineSprings = _IncludeLineSprings
        SavedIncludeAreaSprings = _IncludeAreaSprings
        SavedIncludeSolidSprings = _IncludeSolidSprings
        SavedIncludeOneJointLinks = _IncludeOneJointLinks
    End Sub

    ''' <summary>
    ''' Proceeds only when there is no view or ValidateView returns True. If validation fails
    ''' nothing changes and the view stays open. With no view, ViewCancelled is set False and
    ''' nothing is closed.
    ''' </summary>
    Protected Overrides Sub OK()
        If _View Is Nothing OrElse ValidateView(_View) = True Then
            ViewCancelled = False
            If Not _View Is Nothing Then
                _View.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the current selection so the rebuild keeps it, provided that system is still present
    ''' and alive.
    ''' </summary>
    Protected Sub CoordSystemsChanged()
        UpdateCoordSystemNameList(_SelectedCoordSystemName)
    End Sub

    ''' <summary>
    ''' The selection is chosen in this priority: desiredSelectedName if listed, else
    ''' SavedSelectedCoordSystemName if listed, else the entry matching _LocalText under
    ''' CompareMethod.Text, else the first entry. If the list is empty the selection becomes
    ''' Nothing. Example: desired "CS2" was removed while saved "CS1" is alive, so the result is
    ''' "CS1". If neither is listed, the result is "Joint Local".
    ''' </summary>
    Protected Sub UpdateCoordSystemNameList(Optional ByVal desiredSelectedName As String = "")
        Dim cnl As New List(Of String)
        ' The list is cleared in place rather than replaced, so the field keeps the same list
        ' object.
        _CoordSystemNameList.Clear()
        ' The callback refreshes the count and array in SAPData before they are read below.
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        _CoordSystemNameList.Add(_LocalText)
        ' The loop runs from 1 to NumberCoordSystems, so the array is read one-based. Entries
        ' whose alive flag is False are left out of the offered names.
        For iCoordSystem As Integer = 1 To SAPData.NumberCoordSystems
            cnl.Add(SAPData.CoordSystem(iCoordSystem).csname)
            If SAPData.CoordSystem(iCoordSystem).alive Then
                _CoordSystemNameList.Add(SAPData.CoordSystem(iCoordSystem).csname)
            End If
        Next
        ' Because the list is sorted after _LocalText was added, Joint Local need not stay at
        ' index 0. The fallback below therefore searches for it by name.
        fFormBaseZero.SortListBoxLabels(_CoordSystemNameList)
        If _CoordSystemNameList.Count > 0 Then
            Dim localDesiredSelectedName As String = ""

            ' An empty string counts as no preference for both the desired and the saved name.
            If desiredSelectedName <> "" AndAlso _CoordSystemNameList.Contains(desiredSelectedName) Then
                localDesiredSelectedName = desiredSelectedName
            ElseIf SavedSelectedCoordSystemName <> "" AndAlso _CoordSystemNameList.Contains(SavedSelectedCoordSystemName) Then
                localDesiredSelectedName = SavedSelectedCoordSystemName
            End If

            If localDesiredSelectedName <> "" Then
                _SelectedCoordSystemName = localDesiredSelectedName
            Else
                Dim localOK As Boolean = False
                For iName As Integer = 0 To _CoordSystemNameList.Count - 1
                    If StrCompX(_CoordSystemNameList.Item(iName), _LocalText, CompareMethod.Text) = 0 Then
                        _SelectedCoordSystemName = _CoordSystemNameList.Item(iName)
                        localOK = True
                        Exit For
                    End If
                Next
                ' Reached only when no entry matches _LocalText. The first entry of the sorted
                ' list is used instead.
                If Not localOK Then
                    _SelectedCoordSystemName = _CoordSystemNameList.Item(0)
                End If
            End If
        Else
            _SelectedCoordSystemName = Nothing
        End If
        ' These notifications are raised on every rebuild, whether or not the list or the
        ' selection changed, so bound labels and the list refresh together.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.SelectedCoordSystemName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.CoordSystemNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U1Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U2Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.U3Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R1Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R2Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As SelectAssignmentJointSupportViewModel) obj.R3Text))
    End Sub

End Class
End Namespace
