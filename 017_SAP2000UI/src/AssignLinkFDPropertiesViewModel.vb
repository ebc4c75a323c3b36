Imports System.ComponentModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' ViewModel for Assign Link Frequency-Dependent Properties dialog
''' </summary>


Public Class AssignLinkFDPropertiesViewModel

    Inherits ViewModelBaseAssignProperties


    ''' <summary>
    ''' Constructor for when <see cref="ViewModelBaseZENLELIX.ViewModelAction"/> is -1.  This is
    ''' the normal application case.
    ''' </summary>
    Public Sub New()

        ' -1 has no named member in eViewAction, so it is cast from the integer.
        MyBase.New(eViewAction.NotSpecified)

        DoNewActions()

    End Sub

    ''' <summary>
    ''' Constructor that takes an <paramref name="viewAction"/> argument.  
    ''' </summary>
    ''' <param name="viewAction"><see cref="eViewAction"/>. The argument will be stored
    ''' in <see cref="ViewModelBaseZENLELIX.ViewModelAction"/> when <see cref="Execute.Action"/> is
    ''' active.</param>
    ''' <remarks>This constructor overload is necessary because of the use of Activator.Createinstance in 
    ''' <see cref="SAP2000OpenFileReader.CommandOperations"/> when model.data is being loaded.</remarks>
    Public Sub New(ByVal viewAction As eViewAction)

        MyBase.New(viewAction)


        DoNewActions()

    End Sub

    ''' <summary>
    ''' Sets up plumbing common to both constructors.
    ''' </summary>
    Private Sub DoNewActions()

        ' Both constructors attach this handler, so every instance reacts to changes in the
        ' frequency-dependent property definitions.
        AddHandler Events.LinkFDPropertiesChanged, AddressOf PropertiesChanged

    End Sub


    ''' <summary>
    ''' Creates the view.  Called from base class.
    ''' </summary>
    Protected Overrides Sub CreateTheView()

        CreateView(ViewEnum.AssignLinkFDProperties, Nothing)

    End Sub

    ''' <summary>
    ''' Use this method for the <see cref="DelegateCommand"/> that has behaviors
    ''' other than resetting the units when the Undo command is invoked.
    ''' </summary>
    ''' <returns>The assigned command.</returns>
    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            ' Each read builds a new delegate that holds the selected name as it is at that
            ' moment, so CanExecute never sees later changes to the selection.
            Return New ApplyCommandDelegate(Sub() Apply(False) _
                                            , _SelectedName _
        )
        End Get
    End Property

    Public Class ApplyCommandDelegate

        Inherits ViewModelBase.DelegateCommand

        Private _SelectedName As String
        Public Sub New(ByVal action As Action _
                       , ByVal selectedName As String)


            MyBase.New(action)

            Me._SelectedName = selectedName

        End Sub


        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean

            ' Apply stays disabled while the model is locked, when no link objects are selected,
            ' or when the name is Nothing or empty.
            Return (ViewModelBase.ModelIsUnlockedShared _
                    AndAlso SAPData.NumberSelectedNLLinkObjects > 0 _
                    AndAlso _SelectedName IsNot Nothing _
                    AndAlso _SelectedName <> "")


        End Function

    End Class

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignLinkFrequencyDependentProperties"
        End Get
    End Property

    Public ReadOnly Property txtAssignLinkFrequencyDependentProperties As String
        Get
            Return GetTranslation("Assign Link Frequency Dependent Properties")
        End Get
    End Property
    Public ReadOnly Property txtDefineLinkFrequencyDependentProperties As String
        Get
            Return GetTranslation("Define Link Frequency Dependent Properties...")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignLinkFrequencyDependentProps
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Assign_Link_Properties_Frequency_Dependent_Link_Properties
        End Get
    End Property

#Region "Protected Methods"


    ''' <summary>
    ''' Returns the number of highlighted link objects stored in the SAPData API.
    ''' </summary>
    ''' <returns>The number of selected objects.</returns>
    Protected Overrides Function NumberSelectedObjects() As Integer

        Return SAPData.NumberSelectedNLLinkObjects

    End Function

    ''' <summary>
    ''' Retrieves a list of previously defined link frequency-dependent property
    ''' and fills the list box with that information.
    ''' </summary>
    Protected Overrides Sub FillNameList(ByVal nameList As List(Of String), originalList As List(Of String))

        ' This refreshes the SAPData count and array before the loop reads them. Without it, the
        ' list would show stale entries.
        CallBackDefinitions.GetNLLinkFDProps.Invoke(SAPData.NumberNLLinkFDProps, SAPData.NLLinkFDProp)

        ' The indices are 1-based. With no defined properties, the loop does not run and both
        ' lists stay as they were.
        For i As Integer = 1 To SAPData.NumberNLLinkFDProps

            ' originalList gets every entry, alive or not, in index order. Only alive entries are
            ' added to the displayed list.
            originalList.Add(SAPData.NLLinkFDProp(i).name)
            If SAPData.NLLinkFDProp(i).alive Then
                _NameList.Add(SAPData.NLLinkFDProp(i).name)

            End If


        Next

        AfterFillNameList()

    End Sub

    Protected Overrides Sub UpdateApply()

        ApplyCommand.RaiseCanExecuteChanged()
        ' Raising PropertyChanged for ApplyCommand makes the binding read the property again and
        ' get a delegate with the current name.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLinkFDPropertiesViewModel _
                                                            , ApplyCommandDelegate) _
                                                            (Function(obj) obj.ApplyCommand))

    End Sub

    Protected Overrides Sub Define()

        CallBackDefinitions.ShowDefineNLLinkFDPropsForm.Invoke()

    End Sub

    Protected Overrides Sub DoApplyCallBack(ByVal propertyIndex As Integer)

        ' Defined properties use indices 1 to NumberNLLinkFDProps, so index 0 skips the alive
        ' check and still reaches the assign callback.
        If (SAPData.NLLinkFDProp(propertyIndex).alive OrElse propertyIndex = 0) Then
            CallBackDefinitions.AssignNLLinkFDProperty.Invoke(propertyIndex)
        End If

    End Sub

    ''' <summary>
    ''' Allows user to select "None".
    ''' </summary>
    Protected Overrides Sub SetAllowNone()

        _AllowNone = True

    End Sub

    ''' <summary>
    ''' Retrieves the index value corresponding to the passed property name
    ''' </summary>
    ''' <param name="propertyName">The name of the property.</param>
    ''' <returns>The index value from the SAPData class.</returns>
    ''' <remarks>Called from base class method.</remarks>
    Protected Overrides Function GetPropertyIndex(ByVal propertyName As String) As Integer

        ' The lookup searches the "NLLinkFDProp" table over its current count.
        Return CallBackDefinitions.GetIndex.Invoke("NLLinkFDProp", SAPData.NumberNLLinkFDProps, propertyName)

    End Function

#End Region


End Class
End Namespace
