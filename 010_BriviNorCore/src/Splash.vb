' Lets the user pick a foundation template from a grouped icon list and turns that choice into a
' new model. On load the form wires up context help and fills the list. OK builds the matching
' model into the public Item field, and Cancel leaves Item as Nothing. The list item's ImageIndex
' serves as both the picture and the key that chooses the model class. The MDIHelpers module
' beside it builds the custom zoom and pan cursors and picks image resources by a size suffix
' taken from the current scaling value.
Partial Public Class TemplatesSelectionForm

	''' <summary>
	''' Stays Nothing unless OK is pressed with an item selected, so callers should check it before
	''' use.
	''' </summary>
	Public Item As ModelListItem = Nothing
	Public ZenleLixCallback As ZenleLixExternalEntity.iCallback
	Public ZenleLixSapModel As BelvoTec.cSapModel

	Private Sub TemplatesSelectionForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
		HelpConnection.SetHelp(Me, HelpProvider1, HelpConnection.DialogIDs.WelcomeFoundationOptions, HelpConnection.PageIDs.Page_GettingStartedWithFoundations)
		LoadTemplates()
	End Sub

	Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		' If nothing is selected, DialogResult is still OK but Item is not assigned.
		ReturnSelectedModel()
	End Sub

	Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub LoadTemplates()

		Dim GroupShallow As New ListViewGroup("Shallow Footings")
		Dim GroupDeeep As New ListViewGroup("Deep Footings")

		lstTemplates.Groups.Clear()
		lstTemplates.Groups.Add(GroupShallow)
		lstTemplates.Groups.Add(GroupDeeep)

		lstTemplates.Items.Clear()

		' One ListViewItem variable is reused: each item gets a fresh New before it is filled, so
		' items added earlier are not overwritten.
		Dim tListItem As New ListViewItem

		With tListItem
			.Text = "Isolated Footing"
			.ToolTipText = .Text
			.Group = GroupShallow
			.ImageIndex = 0
		End With

		lstTemplates.Items.Add(tListItem)

		tListItem = New ListViewItem
		With tListItem
			.Text = "Combined Footing"
			.ToolTipText = .Text
			.Group = GroupShallow
			.ImageIndex = 1
		End With

		lstTemplates.Items.Add(tListItem)

		tListItem = New ListViewItem
		With tListItem
			.Text = "Pile Group"
			.ToolTipText = .Text
			.Group = GroupDeeep
			' ImageIndex also chooses the model class in ReturnSelectedModel, so this item shows
			' image 3 and yields a PileBatter named "Pile Group".
			.ImageIndex = 3
		End With

		lstTemplates.Items.Add(tListItem)

		tListItem = New ListViewItem
		With tListItem
			.Text = "Pile Pier"
			.ToolTipText = .Text
			.Group = GroupDeeep
			.ImageIndex = 4
		End With

		lstTemplates.Items.Add(tListItem)

		tListItem = New ListViewItem
		With tListItem
			.Text = "Pile Shaft"
			.ToolTipText = .Text
			.Group = GroupDeeep
			.ImageIndex = 5
		End With

		lstTemplates.Items.Add(tListItem)

		' The image order must match the ImageIndex values above and the Select Case in
		' ReturnSelectedModel.
		Dim MyImageList As New ImageList With {.ImageSize = New Size(82, 82)}
		With MyImageList.Images
			.Add(My.Resources._0_Isolated_Footing___SM)
			.Add(My.Resources._1_Combined_Footing___SM)
			.Add(My.Resources._2_Pile_Group___SM)
			.Add(My.Resources._2b_Batter_Pile___SM)
			.Add(My.Resources._3_Pile_Pier___SM)
			.Add(My.Resources._4_Shaft___SM)
		End With

		lstTemplates.SmallImageList = MyImageList
		lstTemplates.LargeImageList = MyImageList

		lstTemplates.View = View.LargeIcon

	End Sub

	Private Sub ReturnSelectedModel()
		If lstTemplates.SelectedIndices.Count > 0 Then
			Dim tListViewItem As ListViewItem = Me.lstTemplates.SelectedItems.Item(0)

			Item = New ModelListItem
			' The model class comes from ImageIndex, not Text; Text only becomes the model's Name.
			Select Case tListViewItem.ImageIndex
				Case 0
					Item.Model = New IsolatedFooting
				Case 1
					Item.Model = New CombinedFooting
				Case 2
					Item.Model = New PileCap
				Case 3
					Item.Model = New PileBatter
				Case 4
					Item.Model = New PilePier
				Case 5
					Item.Model = New Shaft
			End Select
			Item.Model.Name = tListViewItem.Text

		End If
	End Sub
End Class

Module MDIHelpers

#Region " LoadCustomCursors "


	''' <summary>
	''' A central point to setup all the custom cursors in the model.
	''' </summary>
	''' <remarks>
	''' All the custom cursors are in the resource file.
	''' </remarks>

	Friend Sub LoadCustomCursors()
		Try
			Dim RubberBandZoom As Bitmap = My.Resources.msViewRubberBandZoom24
			Dim msViewPan As Bitmap = My.Resources.msViewPan24
			Dim reader As New ZENLELIX.ZenvoTia.cZenleLixCursor
			Dim readertouch As New ZENLELIX.ZenvoTia.cZenleLixCursor
			' ReDim makes a fresh array with slots 0 to 2, replacing any earlier cursors; only
			' slots 0 and 1 are filled here.
			ReDim ZENLELIX.NAUtil.Common.cApp.CustomCursors(2)
			ZENLELIX.NAUtil.Common.cApp.CustomCursors(0) = reader.CreateCursor(RubberBandZoom, Nothing, New Point(0, 0), False)
			ZENLELIX.NAUtil.Common.cApp.CustomCursors(1) = readertouch.CreateCursor(msViewPan, Nothing, New Point(0, 0), False)
		Catch ex As Exception
			'Workaround Catch for PreBuild compiling. Ignore
		End Try

	End Sub

#End Region

#Region " Image Scaling "

	Friend CurrentMult As Integer = 20                ' ie. assume 100% unless told otherwise
	Friend CurrentSize As System.Drawing.Size = New System.Drawing.Size(20, 20)
	Friend CurrentStringSize As String = "20"

	Friend Sub InitializeFormScaling()
		' Set the global X,Y multiplier for scaling string references to various images.
		'
		' A value of 1.25 will return images into:
		'    16 * 1.25 = 20
		' A value of 1.5 will return images into:
		'    16 * 1.5 = 24

		CurrentMult = ZENLELIX.ZenvoTia.fFormBaseZero.ImageScalingInteger

		' Only 20, 24 and 32 change the suffix; other values keep the previous one. For example,
		' 16 leaves "20" and is raised to a 20 by 20 size by the clamp below.
		Select Case CurrentMult
			Case Is = 20
				CurrentStringSize = "20"
			Case Is = 24
				CurrentStringSize = "24"
			Case Is = 32
				CurrentStringSize = "32"
		End Select

		If CurrentMult < 20 Then CurrentMult = 20
		CurrentSize = New System.Drawing.Size(CurrentMult, CurrentMult)

	End Sub

	Friend Function LoadImageFromResourceWRTDPI(ByVal InName As String) As Image
		Try
			' The resource name is the base name plus the size suffix, so "Foo" with suffix "24"
			' looks up "Foo24". Call InitializeFormScaling first, or the default "20" is used.
			Dim bmp As Bitmap = My.Resources.ResourceManager.GetObject(InName & Trim(CurrentStringSize), My.Resources.Culture)
			Return bmp
		Catch ex As Exception
			' A failed lookup or a non-bitmap resource gives Nothing here instead of throwing.
			Return Nothing
		End Try
	End Function

#End Region

End Module
