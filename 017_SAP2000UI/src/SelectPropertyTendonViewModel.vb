' Lists tendon property names so the user can select or deselect objects by tendon property. Each
' constructor finishes the base setup, then creates the view and subscribes PropertiesChanged to
' tendon-property changes. FillNameList reloads the tendon data through a callback and filters the
' live names. SelectNow forwards the list box selection and a deselect flag to the tendon
' selection callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
Public Class SelectPropertyTendonViewModel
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
        Call CreateView(ViewEnum.SelectPropertyTendon, Nothing)

        AddHandler Events.TendonPropertiesChanged, AddressOf Me.PropertiesChanged

    End Sub
#End Region


#Region " Public Interface"

    Public Overrides ReadOnly Property GroupBoxTitle As String
        Get
            Return GetTranslation("Tendon Properties")
        End Get
    End Property

    Public Overrides ReadOnly Property WindowTitle As String
        Get
            Return GetTranslation("Select by Tendon Properties")
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "SelectPropertyTendonViewModel"
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.SelectByPropertiesTendon
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.General_SelectProperties_Tendon
        End Get
    End Property
#End Region

#Region " Base Interface "
    Protected Overrides Sub FillNameList(nameList As List(Of String))

        Call CallBackDefinitions.GetTendonProps(SAPData.NumberTendonProps, SAPData.TendonProp)

        ' The loop reads indexes 1 up to the count, so a count of 0 lists nothing, and entries not
        ' alive are skipped.
        For index As Integer = 1 To SAPData.NumberTendonProps
            If SAPData.TendonProp(index).alive Then
                ' An empty or Nothing filter lists every live name. Otherwise a case-insensitive
                ' prefix match applies, so "t" keeps "TEN1" and drops "PT1".
                If Me._FilterText = "" Then
                    Me._NameList.Add(SAPData.TendonProp(index).name)
                Else
                    If SAPData.TendonProp(index).name.StartsWith(Me._FilterText, True, Globalization.CultureInfo.CurrentCulture) Then
                        Me._NameList.Add(SAPData.TendonProp(index).name)
                    End If
                End If

            End If
        Next
    End Sub

    Protected Overrides Sub SelectNow(selectOption As eSelectOption)
        ' Only IsDeselect clears; all other options select.
        Dim isDeselect As Boolean = (selectOption = eSelectOption.IsDeselect)
        Dim nameSelectedList As New List(Of String)

        Dim _listbox As System.Windows.Controls.ListBox = Nothing
        ' If no list box is found, the callback still runs with an empty list.
        If MyBase.EnumVisualForListBox(MyBase.View, _listbox) Then
            For index As Integer = 0 To _listbox.SelectedItems.Count - 1
                nameSelectedList.Add(_listbox.SelectedItems(index))
            Next
        End If

        Call CallBackDefinitions.SelectByPropertyTendon(nameSelectedList, isDeselect)

    End Sub

#End Region

End Class
End Namespace
