' Abstract base for display view models that show load assignments on the element (analysis) model
' rather than on objects. It reuses the pattern list, selection and command handling of
' ViewModelBaseDisplayObjectLoadAssigns, but its UpdateLoadPatternNameList reads the element load
' patterns (LoadPatternE) through CallBackDefinitions. Before an element item is shown, derived
' classes can call OKToDisplayElementModelItem to check that results or the analysis model exist.
' AnalysisModelReadyFlagWasChanged closes the view once the analysis model is reported as not
' ready.
Option Strict On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public MustInherit Class ViewModelBaseDisplayElementLoadAssigns : Inherits ViewModelBaseDisplayObjectLoadAssigns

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
            Return "ViewModelBaseDisplayElementLoadAssigns"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Reads the ready flag by reference from the callback and closes the view only when it is
    ''' False; a ready model leaves the view open.
    ''' </summary>
    Protected Sub AnalysisModelReadyFlagWasChanged()
        Dim lAMReady As Boolean
        CallBackDefinitions.GetAnalysisModelReady(lAMReady)
        If lAMReady = False Then
            View.Close()
        End If
    End Sub

    ''' <summary>
    ''' With requiresGoModel True, only ready results return True, otherwise a warning is shown.
    ''' Without it, a missing analysis model triggers a Yes/No prompt, and Yes starts
    ''' DoCreateAnalysisModel and returns True without reading the flag again. The warning path and
    ''' a No answer return False.
    ''' </summary>
    Protected Function OKToDisplayElementModelItem(Optional ByVal requiresGoModel As Boolean = False) As Boolean
        Dim SAPRestrt As Boolean

        If requiresGoModel Then
            SAPRestrt = False
            CallBackDefinitions.GetSapResultsReady(SAPRestrt)
            If SAPRestrt = True Then Return True
            cPgmMsgBox.Display(GetTranslation("Analysis results not currently available.  The selected display option requires that the analysis has been run.  Please run the analysis and try the display option again." _
                    , "ViewModelBaseDisplayElementLoadAssigns"), MsgBoxStyle.Exclamation)
        Else
            Dim analysisModelReady As Boolean
            analysisModelReady = False
            CallBackDefinitions.GetAnalysisModelReady(analysisModelReady)
            If analysisModelReady Then Return True
            If cPgmMsgBox.Display(GetTranslation("Element (analysis) model is not currently available." _
                    & "  Do you want to create it so that the element model load display item can be shown?", "ViewModelBaseDisplayElementLoadAssigns"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                CallBackDefinitions.DoCreateAnalysisModel()
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Element version of the refresh: GetLoadPatternEs fills the count and the one-based array,
    ''' and entries 1 to NumberLoadPatternEs are scanned, keeping only alive ones. Names are added
    ''' without Trim, so desiredSelectedName must match them exactly.
    ''' </summary>
    Protected Overrides Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        Dim i As Integer
        _LoadPatternNameList.Clear()
        CallBackDefinitions.GetLoadPatternEs(SAPData.NumberLoadPatternEs, SAPData.LoadPatternE)
        For i = 1 To SAPData.NumberLoadPatternEs
            If SAPData.LoadPatternE(i).alive Then
                _LoadPatternNameList.Add(SAPData.LoadPatternE(i).Name)
            End If
        Next i
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

        ' Keeps the desired name if it is still listed, otherwise falls back to the first sorted
        ' name, or Nothing when the list is empty. Example: sorted list {"DEAD", "LIVE"} with
        ' desired "WIND" selects "DEAD".
        If _LoadPatternNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                _SelectedLoadPatternName = desiredSelectedName
            Else
                _SelectedLoadPatternName = _LoadPatternNameList(0)
            End If
        Else
            _SelectedLoadPatternName = Nothing
        End If

        ' Both properties are announced before LoadAssignsChanged runs, so the derived class
        ' reacts to the new list and selection.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayObjectLoadAssigns, String)(Function(obj) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayObjectLoadAssigns, List(Of String))(Function(obj) obj.LoadPatternNameList))
        LoadAssignsChanged()
    End Sub

#End Region

End Class
End Namespace
