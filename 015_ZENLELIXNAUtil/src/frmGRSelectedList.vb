Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Common

''' <summary>
''' The dialog closes on the first pick. UserResponse is OK only after a pick and stays Cancel
''' otherwise.
''' </summary>
Public Class frmGRSelectedList

  'this form is used to display a list of objects on the screen
  Private myEnts As sSelectableList
  Private myResp As Common.UserResponseTypes = Common.UserResponseTypes.Cancel

  'The object oweners response: usually yes or no
  Public ReadOnly Property UserResponse() As Common.UserResponseTypes
    Get
      UserResponse = myResp
    End Get
  End Property

  Public Property EntityList() As sSelectableList
    Get
      EntityList = myEnts
    End Get
    Set(ByVal Value As sSelectableList)
      myEnts = Value
      ' Setting the list refills the list box at once and clears any selection.
      UpdateEntityDisplay()
    End Set
  End Property

  'update the object used to display the list of com objects in myEnts
  Private Function UpdateEntityDisplay() As Common.FunctionResponse
    lstEnts.Items.Clear()
    lstEnts.Items.AddRange(myEnts.Values(True))
    lstEnts.SelectedIndex = -1
  End Function

  Private Sub lstEnts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEnts.SelectedIndexChanged
    Dim i As Integer
    For i = 0 To lstEnts.Items.Count - 1
      ' List box rows count from 0 and myEnts.Items from 1.
      myEnts.Items(i + 1).Selected = lstEnts.GetSelected(i)
    Next

    myResp = Common.UserResponseTypes.OK
    Me.Close()
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    Me.Close()
  End Sub


End Class
