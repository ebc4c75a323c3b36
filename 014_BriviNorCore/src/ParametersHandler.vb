''' <summary>
''' Keeps one shared parameters form and shows objects in its property grid; display calls do
''' nothing while no form is held.
''' </summary>
Public Class ParametersHandler
  Friend Shared ParametersForm As ParametersForm
  Friend Shared ParamatersGrid As PropertyGrid
  Friend Shared CurrentObject As cSubProperyObject

  Friend Shared Sub DisposeTreeForm()
    If ParametersForm Is Nothing Then Exit Sub

    ParametersForm.Dispose()
    ' Clearing the field makes DisplayProperty return early instead of using a disposed form.
    ParametersForm = Nothing
  End Sub
  '--------------------------------------------------------------------------------------------------
  Friend Shared Sub DisplayProperty(
    inObj As cSubProperyObject
  )
    ' Without a parameters form, nothing changes, including CurrentObject. Passing Nothing clears
    ' the grid.
    If ParametersForm Is Nothing Then Exit Sub

    CurrentObject = inObj
    ParamatersGrid = ParametersForm.pgMain
    ParamatersGrid.SelectedObject = CurrentObject
  End Sub
End Class
