Imports CSIMDIForm.SAP2000Form

Namespace SAP2000UI
    ' The assignment side of the Assign Frame Hinges dialog: what it assigns to and how OK/Apply
    ' hand the hinge assignment to the program.
    Partial Public Class AssignFrameHingesViewModel

        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedFrameObjects
        End Function

        Protected Overrides Sub SaveSharedData()
            SavedDistributionOption = _DistributionOption
            SavedSelectedHingeName = _SelectedHingeName
            SavedSelectedLocationType = _SelectedLocationType
            SavedSelectedLengthOverwriteType = _SelectedLengthOverwriteType
            SavedSaveIndividualFiberResponse = _SelectedSaveIndividualFiberResponse
            SavedIntegrationType = _IntegrationType
            SavedSpacingType = _SpacingType
            SavedApplyOption = _ApplyOption
        End Sub

        Protected Overrides Sub UpdateApply()
            OnPropertyChanged(NameOf(ReasonApplyButtonIsDisabled))
        End Sub

    End Class
End Namespace
