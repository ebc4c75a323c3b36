' Drives a selection dialog that lists groups by name and selects or deselects the objects of the
' groups the user picks. FillNameList refreshes SAPData's group table through the GetGroups
' callback, then lists the groups that are alive and flagged for selection, optionally narrowed by
' a name prefix. SelectNow reads the names picked in the view's list box and passes them, with a
' deselect flag, to the SelectByGroup callback. GroupsChanged is wired to the inherited
' PropertiesChanged handler.
Imports SAP2000UI.ViewModelBase
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    Public Class SelectAssignmentGroupViewModel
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
        ''' Each new instance adds its own handler to GroupsChanged; nothing in this class removes
        ''' it.
        ''' </summary>
        Private Sub DoNewActions()
            CreateView(ViewEnum.SelectAssignmentGroup, Nothing)
            AddHandler Events.GroupsChanged, AddressOf PropertiesChanged
        End Sub

        Public Overrides ReadOnly Property GroupBoxTitle As String
            Get
                Return GetTranslation("Groups")
            End Get
        End Property

        Public Overrides ReadOnly Property WindowTitle As String
            Get
                Return GetTranslation("Select by Groups")
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "SelectAssignmentGroupViewModel"
            End Get
        End Property

        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.SelectByGroups
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.SelectByGroups
            End Get
        End Property
#End Region

#Region "must override"
        ''' <summary>
        ''' The group table is reloaded before every fill and is indexed from 1 to NumberGroups.
        ''' Names go into the _NameList field, not the nameList parameter. An empty filter lists
        ''' every eligible group; otherwise the match is a case-insensitive prefix under the current
        ''' culture, so "be" matches "Beam1" but not "TopBeam".
        ''' </summary>
        Protected Overrides Sub FillNameList(ByVal nameList As List(Of String))
            CallBackDefinitions.GetGroups.Invoke(SAPData.NumberGroups, SAPData.Groop)
            For i = 1 To SAPData.NumberGroups
                If SAPData.Groop(i).alive Then
                    If SAPData.Groop(i).SpecifiedForSelection Then
                        If _FilterText = "" Then
                            _NameList.Add(SAPData.Groop(i).gname)
                        Else
                            If SAPData.Groop(i).gname.StartsWith(_FilterText, True, Globalization.CultureInfo.CurrentCulture) Then _NameList.Add(SAPData.Groop(i).gname)
                        End If
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Only IsDeselect deselects, and every other option selects. If no list box is found, the
        ''' callback is still invoked with an empty list.
        ''' </summary>
        Protected Overrides Sub SelectNow(ByVal selectOption As eSelectOption)
            Dim deselect As Boolean = (selectOption = eSelectOption.IsDeselect)

            Dim groups As New List(Of String)
            Dim listOfGroupNames As System.Windows.Controls.ListBox = Nothing
            If EnumVisualForListBox(View, listOfGroupNames) Then
                For i = 0 To listOfGroupNames.SelectedItems.Count - 1
                    groups.Add(listOfGroupNames.SelectedItems(i))
                Next
            End If
            CallBackDefinitions.SelectByGroup.Invoke(groups, deselect)
        End Sub
#End Region

    End Class
End Namespace
