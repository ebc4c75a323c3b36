' Abstract base for display view models that show miscellaneous element-model assignments. It
' derives directly from ViewModelBaseDisplay, so it has no load pattern list or selection. Its
' helper OKToDisplayElementModelItem gates a display on analysis results or on the analysis model,
' offering to create the model when it is missing.
Option Strict On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public MustInherit Class ViewModelBaseDisplayMiscElementAssigns : Inherits ViewModelBaseDisplay

#Region " Constructors "

    Sub New()
        MyBase.New(eViewAction.NotSpecified)
    End Sub

    Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
    End Sub

#End Region

#Region " Properties "

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "ViewModelBaseDisplayMiscElementAssigns"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns True when results are ready (requiresGoModel) or the analysis model is ready. It
    ''' also returns True after a Yes answer starts model creation. The results warning and a No
    ''' answer give False.
    ''' </summary>
    Protected Function OKToDisplayElementModelItem(Optional ByVal requiresGoModel As Boolean = False) As Boolean
        Dim SAPRestrt As Boolean

        If requiresGoModel Then
            SAPRestrt = False
            CallBackDefinitions.GetSapResultsReady(SAPRestrt)
            If SAPRestrt = True Then Return True
            cPgmMsgBox.Display(GetTranslation("Analysis results not currently available.  The selected display option requires that the analysis has been run.  Please run the analysis and try the display option again." _
                    , "ViewModelBaseDisplayMiscElementAssigns"), MsgBoxStyle.Exclamation)
        Else
            Dim analysisModelReady As Boolean
            analysisModelReady = False
            CallBackDefinitions.GetAnalysisModelReady(analysisModelReady)
            If analysisModelReady Then Return True
            If cPgmMsgBox.Display(GetTranslation("Element (analysis) model is not currently available." _
                    & "  Do you want to create it so that the element model display item can be shown?", "ViewModelBaseDisplayMiscElementAssigns"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                CallBackDefinitions.DoCreateAnalysisModel()
                Return True
            End If
        End If

        Return False
    End Function

#End Region

End Class
End Namespace
