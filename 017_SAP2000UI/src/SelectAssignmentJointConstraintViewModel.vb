' Drives a selection dialog that lists joint constraints by name and selects or deselects the
' objects assigned to the constraints the user picks. FillNameList first reloads SAPData's
' constraint table through the GetConstraints callback, then lists every alive constraint,
' optionally narrowed by a name prefix. SelectNow gathers the names picked in the view's list box
' and hands them, with a deselect flag, to the SelectByAssignmentJointConstraint callback.
' JointConstraintsChanged is wired to the inherited PropertiesChanged handler.
Imports SAP2000UI.ViewModelBase
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    Public Class SelectAssignmentJointConstraintViewModel
        Inherits ViewModelBaseSelectProperties

#Region "Constructor"
        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
            DoNewActions()
        End Sub

        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' Each new instance adds its own handler to JointConstraintsChanged; nothing in this class
        ''' removes it.
        ''' </summary>
        Private Sub DoNewActions()
            CreateView(ViewEnum.SelectAssignmentJointConstraint, Nothing)
            AddHandler Events.JointConstraintsChanged, AddressOf PropertiesChanged
        End Sub

        Public Overrides ReadOnly Property GroupBoxTitle As String
            Get
                Return GetTranslation("Joint Constraints")
            End Get
        End Property

        Public Overrides ReadOnly Property WindowTitle As String
            Get
                Return GetTranslation("Select by Joint Constraints")
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "SelectAssignmentJointConstraintViewModel"
            End Get
        End Property

        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.SelectByConstraints
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.SelectByJointConstraints
            End Get
        End Property
#End Region

#Region "must override"
        ''' <summary>
        ''' Constraints are indexed from 1 to NumberConstraints, and being alive is the only
        ''' condition, with no per-selection flag as groups have. Names are added to the _NameList
        ''' field, not the nameList parameter; a non-empty filter keeps only names that start with
        ''' it, ignoring case under the current culture, for example "bo" keeps "Body1".
        ''' </summary>
        Protected Overrides Sub FillNameList(ByVal nameList As List(Of String))
            CallBackDefinitions.GetConstraints.Invoke(SAPData.NumberConstraints, SAPData.Constraint)
            For i = 1 To SAPData.NumberConstraints
                If SAPData.Constraint(i).alive Then
                    If _FilterText = "" Then
                        _NameList.Add(SAPData.Constraint(i).Name)
                    Else
                        If SAPData.Constraint(i).Name.StartsWith(_FilterText, True, Globalization.CultureInfo.CurrentCulture) Then _NameList.Add(SAPData.Constraint(i).Name)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Only IsDeselect turns this into a deselection. When the list box cannot be found, an
        ''' empty list is still sent to the callback.
        ''' </summary>
        Protected Overrides Sub SelectNow(ByVal selectOption As eSelectOption)
            Dim deselect As Boolean = (selectOption = eSelectOption.IsDeselect)

            Dim constraints As New List(Of String)
            Dim listOfConstraintNames As System.Windows.Controls.ListBox = Nothing
            If EnumVisualForListBox(View, listOfConstraintNames) Then
                For i = 0 To listOfConstraintNames.SelectedItems.Count - 1
                    constraints.Add(listOfConstraintNames.SelectedItems(i))
                Next
            End If
            CallBackDefinitions.SelectByAssignmentJointConstraint.Invoke(constraints, deselect)
        End Sub
#End Region

    End Class
End Namespace
