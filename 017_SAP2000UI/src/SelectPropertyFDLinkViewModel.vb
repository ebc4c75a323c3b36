' Offers the frequency dependent link property names for selection by property, using the same
' help topics as the plain link view model. The constructors finish the base setup, then create
' the view and listen for changes to these properties. FillNameList reloads the properties through
' a callback, filters the live names by prefix and ends the list with a none entry. SelectNow
' forwards the list box selection and a deselect flag to the FD link selection callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
Public Class SelectPropertyFDLinkViewModel
    Inherits ViewModelBaseSelectProperties

#Region " Constructor "
    ''' <summary>
    ''' Standard Constructor
    ''' </summary>
    Public Sub New()
        ' Passes -1 where the other constructor passes the caller's view action.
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
        Call CreateView(ViewEnum.SelectPropertyFDLink, Nothing)

        ' PropertiesChanged is subscribed to the FD link event, so edits to these properties reach
        ' this view model.
        AddHandler Events.LinkFDPropertiesChanged, AddressOf Me.PropertiesChanged

    End Sub
#End Region


#Region " Public Interface"

    Public Overrides ReadOnly Property GroupBoxTitle As String
        Get
            Return GetTranslation("Frequency Dependent Link Properties")
        End Get
    End Property

    Public Overrides ReadOnly Property WindowTitle As String
        Get
            Return GetTranslation("Select by Frequency Dependent Link Properties")
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "SelectPropertyFDLinkViewModel"
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.SelectByPropertiesLink
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.General_SelectProperties_Link
        End Get
    End Property
#End Region

#Region " Base Interface "
    Protected Overrides Sub FillNameList(nameList As List(Of String))

        Call CallBackDefinitions.GetNLLinkFDProps(SAPData.NumberNLLinkFDProps, SAPData.NLLinkFDProp)

        ' The loop is one-based up to the refreshed count, and entries not flagged alive never
        ' appear.
        For index As Integer = 1 To SAPData.NumberNLLinkFDProps
            If SAPData.NLLinkFDProp(index).alive Then
                ' An empty or Nothing filter keeps every live name. Otherwise the match is a
                ' case-insensitive prefix, so "fd" keeps "FD1" and drops "LinkFD".
                If Me._FilterText = "" Then
                    Me._NameList.Add(SAPData.NLLinkFDProp(index).name)
                Else
                    If SAPData.NLLinkFDProp(index).name.StartsWith(Me._FilterText, True, Globalization.CultureInfo.CurrentCulture) Then
                        Me._NameList.Add(SAPData.NLLinkFDProp(index).name)
                    End If
                End If

            End If
        Next

        ' Appended last and outside the filter check, so the none entry always ends the list.
        Me._NameList.Add(xApplication.ZenleLixTextNone)
    End Sub

    Protected Overrides Sub SelectNow(selectOption As eSelectOption)
        Dim isDeselect As Boolean = (selectOption = eSelectOption.IsDeselect)
        Dim nameSelectedList As New List(Of String)

        Dim _listbox As System.Windows.Controls.ListBox = Nothing
        ' With no list box found, an empty list is still sent to the callback.
        If MyBase.EnumVisualForListBox(MyBase.View, _listbox) Then
            For index As Integer = 0 To _listbox.SelectedItems.Count - 1
                nameSelectedList.Add(_listbox.SelectedItems(index))
            Next
        End If

        Call CallBackDefinitions.SelectByPropertyFDLink(nameSelectedList, isDeselect)

    End Sub

#End Region

End Class
End Namespace
