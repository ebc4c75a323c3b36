' Backs the form that assigns a link property to the selected link objects. FillNameList refreshes
' the NLLinkProp table through a callback and offers only the alive entries, while the original
' list keeps every entry. Apply is enabled only when the model is unlocked, link objects are
' selected and a name is chosen. Applying turns the chosen name into a table index and hands it to
' the assign callback. The handler added at construction keeps the form in step when link
' properties change.
#Region " Imports "
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
#End Region 'Imports

Namespace SAP2000UI
Public Class AssignLinkPropertiesViewModel
    Inherits ViewModelBaseAssignProperties

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

#End Region

#Region " Private Methods "
    Private Sub DoNewActions()
        AddHandler Events.LinkPropertiesChanged, AddressOf PropertiesChanged

    End Sub
#End Region 'Private Methods

#Region " Protected Methods "
    Protected Overrides Sub CreateTheView()
        CreateView(ViewEnum.AssignLinkProperties)
    End Sub
#End Region 'Protected Methods

#Region " Commands "
    Class ApplyCommandDelegate
        Inherits DelegateCommand
        Private _SelectedName As String
        Public Sub New(action As Action, selectedName As String)
            MyBase.New(action)
            _SelectedName = selectedName
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' All three conditions must hold, so a null or empty selected name disables apply even
            ' with objects selected and the model unlocked.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedNLLinkObjects > 0 AndAlso _SelectedName IsNot Nothing AndAlso _SelectedName <> ""
        End Function
    End Class
    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            ' Every read builds a new command holding the selected name as it is at that moment.
            ' UpdateApply re-announces this property so bindings fetch a command that reflects the
            ' current choice.
            Return New ApplyCommandDelegate(Sub() Apply(), _SelectedName)
        End Get
    End Property
#End Region 'Commands

#Region " Translate "
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignLinkProperties"
        End Get
    End Property

    Public ReadOnly Property txtAssignLinkProperties As String
        Get
            Return GetTranslation("Assign Link Properties")
        End Get
    End Property


    Public ReadOnly Property txtDefineLinkProperties As String
        Get
            Return GetTranslation("Define Link Properties...")
        End Get
    End Property


#End Region 'Translate

#Region " Help Topics "
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.htstdASSIGNLINKS
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.hlpAssignLink
        End Get
    End Property

#End Region 'Help topics

#Region "Overridden Methods"
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedNLLinkObjects
    End Function

    Protected Overrides Sub FillNameList(ByVal nameList As List(Of String), originalList As List(Of String))
        ' The callback refreshes the count and the table before the loop reads them.
        CallBackDefinitions.GetNLLinkProps.Invoke(SAPData.NumberNLLinkProps, SAPData.NLLinkProp)

        ' Entries are read from index 1 up to the count, so with a count of 0 both lists stay
        ' unchanged.
        For i As Integer = 1 To SAPData.NumberNLLinkProps
            originalList.Add(SAPData.NLLinkProp(i).name)
            ' Entries that are not alive still go to the original list but are not offered. With
            ' three entries where the second is not alive, the original list gains three names and
            ' the offered list two.
            If SAPData.NLLinkProp(i).alive Then
                _NameList.Add(SAPData.NLLinkProp(i).name)
            End If
        Next

        AfterFillNameList()
    End Sub

    Protected Overrides Sub UpdateApply()
        Dim index As Integer = GetPropertyIndex(_SelectedName)
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Of AssignLinkPropertiesViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    Protected Overrides Sub Define()
        CallBackDefinitions.ShowDefineNLLinkPropsForm.Invoke()
    End Sub
    Protected Overrides Sub DoApplyCallBack(ByVal propertyIndex As Integer)
        ' Index 0 also reaches the assign callback, matching the None choice enabled by
        ' SetAllowNone.
        If SAPData.NLLinkProp(propertyIndex).alive OrElse propertyIndex = 0 Then CallBackDefinitions.AssignNLLinkProperty.Invoke(propertyIndex)

    End Sub
    Protected Overrides Sub SetAllowNone()
        _AllowNone = True
    End Sub
    Protected Overrides Function GetPropertyIndex(propertyName As String) As Integer
        ' Finds the name in the NLLinkProp table across its current count of entries.
        GetPropertyIndex = CallBackDefinitions.GetIndex.Invoke("NLLinkProp", SAPData.NumberNLLinkProps, propertyName)
        Return GetPropertyIndex
    End Function
#End Region 'Overridden methods

End Class

End Namespace
