' Lists frame section names so the user can select or deselect objects by section. Each
' constructor completes the base setup, then builds the view and subscribes PropertiesChanged to
' frame-section changes. FillNameList refreshes the sections through a callback, reads each
' section's sname field, filters the live ones and appends a none entry. SelectNow sends the
' picked names and a deselect flag to the frame selection callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
Public Class SelectPropertyFrameViewModel
    Inherits ViewModelBaseSelectProperties

#Region " Constructor "
    ''' <summary>
    ''' Standard Constructor
    ''' </summary>
    Public Sub New()
        ' Passes -1 where the alternate constructor forwards a view action.
        MyBase.New(-1)

        Call DoNewActions()

    End Sub

    ''' <summary>
    ''' Alt Constructor
    ''' </summary>
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)

        Call DoNewActions()
    End Sub

    Private Sub DoNewActions()
        Call CreateView(ViewEnum.SelectPropertyFrame, Nothing)

        AddHandler Events.FrameSectionsChanged, AddressOf Me.PropertiesChanged

    End Sub
#End Region


#Region " Public Interface"

    Public Overrides ReadOnly Property GroupBoxTitle As String
        Get
            Return GetTranslation("Frame Section Properties")
        End Get
    End Property

    Public Overrides ReadOnly Property WindowTitle As String
        Get
            Return GetTranslation("Select by Frame Section Properties")
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "SelectPropertyFrameViewModel"
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.SelectByPropertiesFrameSection
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.General_SelectProperties_Frame_Section
        End Get
    End Property
#End Region

#Region " Base Interface "
    Protected Overrides Sub FillNameList(nameList As List(Of String))

        Call CallBackDefinitions.GetSections(SAPData.NumberSections, SAPData.Section)

        ' Indexes run from 1 to the count, so nothing is listed when the count is 0, and entries
        ' not alive are passed over.
        For index As Integer = 1 To SAPData.NumberSections
            If SAPData.Section(index).alive Then
                ' An empty filter, or Nothing since VB compares it equal to "", lists all live
                ' names. Otherwise a case-insensitive prefix match applies, so "w" keeps "W12X26"
                ' but not "HW1".
                If Me._FilterText = "" Then
                    Me._NameList.Add(SAPData.Section(index).sname)
                Else
                    If SAPData.Section(index).sname.StartsWith(Me._FilterText, True, Globalization.CultureInfo.CurrentCulture) Then
                        Me._NameList.Add(SAPData.Section(index).sname)
                    End If
                End If

            End If
        Next

        ' Added after the loop, so the none entry appears even when the filter matches no section.
        Me._NameList.Add(xApplication.ZenleLixTextNone)
    End Sub

    Protected Overrides Sub SelectNow(selectOption As eSelectOption)
        ' Only IsDeselect clears; any other option selects.
        Dim isDeselect As Boolean = (selectOption = eSelectOption.IsDeselect)
        Dim nameSelectedList As New List(Of String)

        Dim _listbox As System.Windows.Controls.ListBox = Nothing
        If MyBase.EnumVisualForListBox(MyBase.View, _listbox) Then
            For index As Integer = 0 To _listbox.SelectedItems.Count - 1
                nameSelectedList.Add(_listbox.SelectedItems(index))
            Next
        End If

        Call CallBackDefinitions.SelectByPropertyFrame(nameSelectedList, isDeselect)

    End Sub

#End Region

End Class
End Namespace
