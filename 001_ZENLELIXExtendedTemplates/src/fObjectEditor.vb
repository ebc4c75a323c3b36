''' <summary>
''' Edits one piping component in a property grid (its property tabs); OK keeps the edits (the
''' caller passes a clone when Cancel must leave the original as it was).
''' </summary>
Public Class fObjectEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid groups properties by their Category attributes.
    ''' </summary>
    Private ReadOnly m_Grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False, .PropertySort = PropertySort.Categorized}
    Private WithEvents m_Tabs As New TabControl With {.Dock = DockStyle.Top, .Height = 24}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom}
    Private m_Component As cTemplateComponent

    Public Sub New()
        Me.ClientSize = New Size(380, 460)
        Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 36, .Width = Me.ClientSize.Width}
        btnOK.SetBounds(210, 6, 75, 24)
        btnCancel.SetBounds(295, 6, 75, 24)
        buttons.Controls.AddRange(New Control() {btnOK, btnCancel})
        Me.Controls.Add(m_Grid)
        Me.Controls.Add(m_Tabs)
        Me.Controls.Add(buttons)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    ''' <summary>The component edited; its first property tab is shown.</summary>
    Public Property Component As cTemplateComponent
        Get
            Return m_Component
        End Get
        Set(ByVal value As cTemplateComponent)
            ' The component is edited in place; the form keeps no copy of its own.
            m_Component = value
            m_Tabs.TabPages.Clear()
            If value Is Nothing Then
                m_Grid.SelectedObject = Nothing
                Exit Property
            End If
            For Each subObj As cSubProperyObject In value.SubPropertyObjects
                ' Each tab's caption is the sub-object's Caption, or the component's name when
                ' Caption is Nothing. Tag holds the object the grid shows for that tab.
                m_Tabs.TabPages.Add(New TabPage(If(subObj.Caption, value.Name)) With {.Tag = subObj})
            Next
            ' ShowTab is called directly, so the grid is filled without waiting for a selection
            ' change.
            ShowTab()
        End Set
    End Property

    Private Sub ShowTab() Handles m_Tabs.SelectedIndexChanged
        If m_Tabs.SelectedTab Is Nothing Then
            ' With no tab, as for a component whose SubPropertyObjects list is empty, the grid
            ' edits the component itself.
            m_Grid.SelectedObject = m_Component
        Else
            m_Grid.SelectedObject = m_Tabs.SelectedTab.Tag
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The mesh is rebuilt on OK because the property setters do not clear the cached mesh.
        ' Nothing is rebuilt on Cancel.
        If m_Component IsNot Nothing Then m_Component.UpdateGeometricMesh()
    End Sub
End Class
