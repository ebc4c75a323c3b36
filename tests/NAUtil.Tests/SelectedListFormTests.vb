Imports System.Windows.Forms

''' <summary>frmGRSelectedList: shows a list of entities and closes on the first pick (needs a display: Xvfb).</summary>
Public Class SelectedListFormTests

    <Fact>
    Public Sub PickingAnEntityMarksItAndClosesWithOK()
        Dim ents As New sSelectableList
        ents.Add("Beam B1", "B1")
        ents.Add("Column C1", "C1")
        Using frm As New frmGRSelectedList
            frm.Show()
            ' The list box is found by name among all nested controls, and its items are the first
            ' arguments given to Add, in the order they were added.
            frm.EntityList = ents
            Dim lst As ListBox = DirectCast(frm.Controls.Find("lstEnts", True)(0), ListBox)
            Assert.Equal({"Beam B1", "Column C1"}, lst.Items.Cast(Of String).ToArray)
            Assert.Equal(UserResponseTypes.Cancel, frm.UserResponse)
            ' Picking index 1 is enough to set the response to OK and hide the form. The list box
            ' counts from 0 but the entity list's Items counts from 1, so the second entity is
            ' Items(2).
            lst.SelectedIndex = 1
            Assert.Equal(UserResponseTypes.OK, frm.UserResponse)
            Assert.False(frm.Visible)
            Assert.False(ents.Items(1).Selected)
            Assert.True(ents.Items(2).Selected)
        End Using
    End Sub

End Class
