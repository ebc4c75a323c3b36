
''' <summary>
''' Keeps the parameters form's property grid pointed at one object. DisplayProperty does nothing
''' until ParametersForm is assigned, and DisposeTreeForm disposes that form and clears the
''' reference, so later display calls do nothing.
''' </summary>
Public Class ParametersHandler

#Region " DECLARATIONS "
    Friend Shared ParametersForm As Core.ParametersForm
    Friend Shared ParamatersGrid As PropertyGrid
    Friend Shared CurrentObject As cSubProperyObject
#End Region

#Region " CONSTRUCTORS "
    Friend Shared Sub DisposeTreeForm()
        If ParametersForm IsNot Nothing Then
            ParametersForm.Dispose()
        End If
        ParametersForm = Nothing
    End Sub
#End Region

#Region " SERVICES "
    Friend Shared Sub DisplayProperty(inObj As cSubProperyObject)
        If ParametersForm Is Nothing Then
            Return
        End If
        CurrentObject = inObj
        ParamatersGrid = ParametersForm.pgMain
        ParamatersGrid.SelectedObject = CurrentObject
    End Sub

#End Region

End Class
