'-------------------------------------------------------------------------------------------------------------
'DESCRIPTION
'   This form is the main form for define the piping as the input.
'
'--------------------------------------------------------------------------------------------------------------

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D

Imports ZENLELIX.ZenvoTia.DX11.System
Imports ZENLELIX.ZenvoTia.DX11.Input
Imports ZENLELIX.ZenvoTia.DX11.Graphics

Imports System.Runtime.InteropServices

Public Class fPipingMain
	Inherits ZENLELIX.ZenvoTia.fFormBase

	Public Sub New ()
		MyBase.New

		'
		' This call is required by the Windows Form Designer.
		'
		Me.InitializeComponent

		'
		' Add any initialization after the InitializeComponent() call.
		MyBase.KeyPreview = True

	End Sub

	Private Sub fMain_Activated (ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		Try
			sys.RenderFrame
		Catch ex As Exception
		End Try
	End Sub

	Private Sub fPipingMain_FormClosing (ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Try
			If (Not sys Is Nothing) Then
				sys.Shutdown
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' The order matters. InitializeApplication creates the units and an empty model, and
	''' InitializeForm fills the category combo, whose SelectedIndexChanged handler then fills the
	''' type combo. Both must run before the render view is built from the model.
	''' </summary>
	Private Sub fMain_Load (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.SetHelp (Me, HelpProvider1, 730)

		InitializeApplication
		InitializeForm

		' On the first load sys is still Nothing, so UpdateModelAndView(False) builds it through
		' StartRenderedView. The inner check covers a build that threw before sys was assigned.
		If sys Is Nothing Then
			Try
				Call Me.UpdateModelAndView(False)
				If Not sys Is Nothing Then
					sys.Enabled = True
					sys.RenderFrame
				End If
			Catch ex As Exception
			End Try
		ElseIf Not sys Is Nothing Then
			sys.Enabled = True
			sys.RenderFrame
		End If
	End Sub

	''' <summary>
	''' HelpPath is always empty here, so the help provider is pointed at the compiled help file in
	''' the executable's folder. The topic number is passed as a TopicId keyword; for 730 the
	''' keyword is the text "730".
	''' </summary>
	Public Sub SetHelp (ByRef MyForm As Form, ByRef MyHelpProvider As HelpProvider, ByVal HelpTopic As Integer)
		Dim HelpPath As String = ""
		Dim HelpFile As String = "SAP2000.chm"
		UseCHMHelpOnly = True
		Try
			Dim HelpKeyword As String = CStr(HelpTopic)
			If HelpPath = "" Then
				MyHelpProvider.HelpNamespace = My.Application.Info.DirectoryPath & "\" & HelpFile
			Else
				MyHelpProvider.HelpNamespace = HelpPath & HelpFile
			End If
			MyHelpProvider.SetHelpKeyword(MyForm, HelpKeyword)
			MyHelpProvider.SetHelpNavigator(MyForm, HelpNavigator.TopicId)
		Catch ex As Exception
		End Try
	End Sub


	''' <summary>
	''' When both process fields are non-empty, OK exports into that running process. ProcessID must
	''' then be numeric text, because it is converted with CInt.
	''' </summary>
	Public ProcessProgramName As String
	Public ProcessID As String
	''' <summary>
	''' These units are read only in InitializeApplication during Load, so the caller must set them
	''' before the form loads.
	''' </summary>
	Public ForceUnit As cUnits.eForce
	Public LengthUnit As cUnits.eLength
	Public TempratureUnit As cUnits.eTemperature
	Public SAP2000DataBaseUnits As Integer

	''' <summary>
	''' The model's component list mirrors lstMain item for item. Every add, delete, modify and undo
	''' updates both at the same index.
	''' </summary>
	Private m_Model As cTemplateModel
	Private m_OrthoView As Integer
	Private m_AperAngle As Double
	Private myDispSet As cDisplaySettingsPiping
	''' <summary>
	''' Holds a clone of the component list taken just before a delete. It is cleared again by add,
	''' copy, modify and undo, and only while it is set can Undo be enabled.
	''' </summary>
	Private m_ComponentBackup As cTemplateComponents
	''' <summary>
	''' Index of the last deleted row, used to choose the selection after the delete and to restore
	''' it after undo.
	''' </summary>
	Private m_IndexDeleted As Integer
	Private orthoView As Integer = 0
	Private aperAngle As Double

	Private Sub InitializeApplication ()
		' Registers the length, force and temperature units with the shared application object
		' before the model and display settings are created.
		Call ZENLELIX.NAUtil.Common.xApp.InitializeApplication(New cUnits() With {.Length = LengthUnit, .Force = ForceUnit, .Temperature = TempratureUnit})

		m_Model = New cTemplateModel
		myDispSet = New cDisplaySettingsPiping

	End Sub

	Private Sub InitializeForm ()
		' The category combo is filled from enum descriptions, and its list position is later cast
		' straight back to the enum. Setting SelectedIndex to 0 raises
		' cboCompCat_SelectedIndexChanged, which fills the type combo.
		Dim nms As [String]() = xApp.GetEnumDescriptionArray(GetType(eComponentCategories))
		cboCompCat.Items.AddRange(nms)
		cboCompCat.SelectedIndex = 0

		UpdateEditButtons()
	End Sub

	''' <summary>
	''' Focusing the picture box when the mouse enters lets it receive MouseWheel events, which
	''' WinForms sends to the focused control.
	''' </summary>
	Private Sub picMain_MouseEnter (ByVal sender As Object, ByVal e As System.EventArgs) Handles picMain.MouseEnter
		picMain.Focus
	End Sub

	Private Sub picMain_Paint (ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picMain.Paint
		If Not sys Is Nothing Then
			sys.RenderFrame()
		End If
	End Sub

	''' <summary>
	''' The mouse handlers forward the raw event to the DX11 system for camera control and redraw at
	''' once. Each one does nothing until the render view exists.
	''' </summary>
	Private Sub picMain_MouseWheel (ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMain.MouseWheel
		If Not sys Is Nothing Then
			sys.FormMouseWheel(sender, e)
			sys.RenderFrame()
		End If
	End Sub

	Private Sub Pic_MouseDown (ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMain.MouseDown
		If Not sys Is Nothing Then
			sys.FormMouseDown(sender, e)
			sys.RenderFrame()
		End If
	End Sub
	Private myCurrentMouseX As Double = 0
	Private myCurrentMouseY As Double = 0

	Private Sub Picturebox1_MouseMove (ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMain.MouseMove
		If Not sys Is Nothing Then
			sys.FormMouseMove(sender, e)
			sys.RenderFrame()
		End If
	End Sub

	Private Sub Pic_MouseUp (ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMain.MouseUp
		If Not sys Is Nothing Then
			sys.FormMouseUp(sender, e)
			sys.RenderFrame()
		End If
	End Sub

	Private Sub btnCancel_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close
	End Sub

	''' <summary>
	''' The model is exported only when at least one component was defined. With an empty list, OK
	''' just closes with DialogResult.OK.
	''' </summary>
	Private Sub btnOK_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		If lstMain.Items.Count <> 0 Then
			m_Model.Restraints = chkRestraints.Checked
			m_Model.GridLines = chkGridLines.Checked
			m_Model.AutoAddAreaSections = chkAutoAddAreaSections.Checked
			m_Model.AutoAddConstraints = chkAutoAddConstraints.Checked


			' The target is chosen by the process fields: a named running process with its id, or
			' the plain overload. Both calls pass False as the last argument.
			Dim mySapModel As cSapModel = m_Model.GetSAPModel()
			If ProcessID <> "" AndAlso ProcessProgramName <> "" Then
				xSap2000Handler.ExportToSAPModel(mySapModel, ProcessProgramName, CInt(ProcessID), SAP2000DataBaseUnits, False)
			Else
				xSap2000Handler.ExportToSAPModel(mySapModel, False)
			End If
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close
	End Sub

	''' <summary>
	''' Both combo indices are cast directly to enums, so each combo's item order must match its
	''' enum values starting at zero. A pair that matches no case leaves pComp as Nothing, and
	''' nothing happens.
	''' </summary>
	Private Sub btnDefineAdd_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefineAdd.Click
		Dim inBufferComCat As Integer = cboCompCat.SelectedIndex
		Dim eCompCat As eComponentCategories = CType(inBufferComCat, eComponentCategories)

		inBufferComCat = cboCompType.SelectedIndex

		Dim pComp As cTemplateComponent = Nothing

		Select Case eCompCat
			Case eComponentCategories.Pipes
				Select Case CType(inBufferComCat, eComponentPipes)
					Case eComponentPipes.PipeStraight
						pComp = New cPipeStraight
					Case eComponentPipes.PipeBentArc
						pComp = New cPipeBentArc
					Case eComponentPipes.PipeSingleUBend
						pComp = New cPipeSingleUBend
					Case eComponentPipes.PipeUnequalSBend
						pComp = New cPipeUnequalSBend
					Case eComponentPipes.PipeBentSharply
						pComp = New cPipeBentSharply
				End Select

			Case eComponentCategories.Tubes
				Select Case CType(inBufferComCat, eComponentTubes)
					Case eComponentTubes.TubeStraight
						pComp = New cTubeStraight
					Case eComponentTubes.TubeBentSharply
						pComp = New cTubeBentSharply
				End Select

			Case eComponentCategories.PlatesRect
				Select Case CType(inBufferComCat, eComponentPlatesRectangular)
					Case eComponentPlatesRectangular.PlateRectangle
						pComp = New cPlateRectangle
					Case eComponentPlatesRectangular.PlateRectangleHoleCircle
						pComp = New cPlateRectangleHoleCircle
					Case eComponentPlatesRectangular.PlateRectangleHoleRectangle
						pComp = New cPlateRectangleHoleRectangle
				End Select

			Case eComponentCategories.PlatesCircular
				Select Case CType(inBufferComCat, eComponentPlatesCircular)
					Case eComponentPlatesCircular.PlateCircle
						pComp = New cPlateCircle
					Case eComponentPlatesCircular.PlateCircleHoleCircle
						pComp = New cPlateCircleHoleCircle
					Case eComponentPlatesCircular.PlateCircleHoleRectangle
						pComp = New cPlateCircleHoleRectangle
				End Select

			Case eComponentCategories.Transitions
				Select Case CType(inBufferComCat, eComponentTransitions)
					Case eComponentTransitions.TransitionPipePipe
						pComp = New cTransitionPipePipe
				End Select

			Case eComponentCategories.Connections
				Select Case CType(inBufferComCat, eComponentConnections)
					Case eComponentConnections.ConnectionPipeRectPlate
						pComp = New cConnectionPipeRectPlate
					Case eComponentConnections.ConnectionPipeCirclePlate
						pComp = New cConnectionPipeCirclePlate
					Case eComponentConnections.ConnectionPipePipe2
						pComp = New cConnectionPipePipe2
				End Select
		End Select

		If Not pComp Is Nothing Then
			Dim fObj As New fObjectEditor
			fObj.Text = "Add New Component"
			' Appends a running number to the component's default name. If GetObjectCount returns
			' 2 for this component, the name gets "3".
			pComp.Name &= CStr(m_Model.Components.GetObjectCount(pComp) + 1)
			fObj.Component = pComp

			' The component joins the list and the model only after the editor returns OK, so
			' Cancel discards it with no side effects.
			If fObj.ShowDialog = DialogResult.OK Then
				Call lstMain.Items.Add(pComp)
				Call m_Model.Components.Add(pComp)
				lstMain.SelectedIndex = lstMain.Items.Count - 1

				' True shuts down and recreates the DX11 system, so the new mesh is uploaded. The
				' undo snapshot is dropped because it no longer matches the list.
				Call UpdateModelAndView(True)
				m_ComponentBackup = Nothing
				Call UpdateEditButtons()
				Call ToolRotate_Click(Nothing, Nothing)
			End If
		End If
	End Sub

	Private Sub btnDelete_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
		If lstMain.SelectedIndex <> -1 Then
			m_IndexDeleted = lstMain.SelectedIndex
			' The whole list is cloned before removal so that btnUndo can restore it. Only one
			' level of undo is kept.
			m_ComponentBackup = m_Model.Components.Clone
			m_Model.Components.RemoveAt(lstMain.SelectedIndex)

			lstMain.Items.RemoveAt(lstMain.SelectedIndex)

			UpdateModelAndView(True)
			' Selection moves to the row above the deleted one. Deleting row 3 selects row 2;
			' deleting row 0 selects the new row 0 if any rows remain, and an emptied list keeps
			' no selection.
			If m_IndexDeleted <> 0 Then
				lstMain.SelectedIndex = m_IndexDeleted - 1
			ElseIf (lstMain.Items.Count > 0) Then
				lstMain.SelectedIndex = m_IndexDeleted
			End If

			UpdateEditButtons()
			' ToolReset_Click rebuilds the DX11 scene once more and returns the mouse to rotation
			' mode.
			ToolReset_Click(Nothing, Nothing)
		End If
	End Sub

	Private Sub btnUndo_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
		If m_ComponentBackup IsNot Nothing Then
			' List and model are refilled with fresh clones of the snapshot entries, so later
			' edits cannot change the snapshot. The snapshot is then cleared, so undo works once
			' per delete.
			m_Model.Components.Clear
			lstMain.Items.Clear

			For nI As Integer = 0 To m_ComponentBackup.Count - 1
				Dim tp As cTemplateComponent = CType(m_ComponentBackup(nI).Clone, cTemplateComponent)
				Call m_Model.Components.Add(tp)
				Call lstMain.Items.Add(tp)
			Next

			Call UpdateModelAndView(True)
			' The restored list has the deleted row back at its old index, so that index is
			' selected again.
			lstMain.SelectedIndex = m_IndexDeleted
			m_ComponentBackup = Nothing
			UpdateEditButtons()
		End If
	End Sub

	Private Sub btnModify_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModify.Click
		Dim lstMainSelectedIndex As Integer = lstMain.SelectedIndex
		If lstMainSelectedIndex <> -1 Then
			Dim myComp As cTemplateComponent = m_Model.Components(lstMainSelectedIndex)
			Dim fObj As New fObjectEditor
			fObj.Text = "Modify Component"
			' The editor works on a clone, so Cancel leaves the stored component unchanged. On OK,
			' the edited object replaces it in both list and model at the same index.
			fObj.Component = CType(myComp.Clone, cTemplateComponent)

			If fObj.ShowDialog = DialogResult.OK Then
				lstMain.Items(lstMainSelectedIndex) = fObj.Component
				m_Model.Components(lstMainSelectedIndex) = fObj.Component
				' Mesh, bounds and view settings are refreshed here, but UpdateModelAndView(False)
				' does nothing while sys exists. The scene is rebuilt by the ToolReset_Click call
				' that follows.
				Call m_Model.UpdateComponentMesh()
				Dim tB As sBounds3D = m_Model.ComputeBounds
				' Each axis of the bounds is divided by xApp.CordFactor before it sets the view,
				' the same scaling InitializeSystem applies.
				Call tB.Scale(1.0 / xApp.CordFactor, 1.0 / xApp.CordFactor, 1.0 / xApp.CordFactor)
				myDispSet.ViewSetting.SetView(tB)
				myDispSet.ViewSetting.SetView3D(cModelViewSetting.eViewProjectionTypes.Perspective)
				UpdateModelAndView(False)
				Call ToolReset_Click(Nothing, Nothing)
				m_ComponentBackup = Nothing
				UpdateEditButtons()
			End If
		End If
	End Sub

	Private Sub btnLocate_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocate.Click
		' The locate dialog edits a clone of the model transformation, which replaces the original
		' only on OK. The view is not redrawn here.
		Dim fLoc As New fLocateComponent
		fLoc.LocateData = m_Model.Transformation.Clone

		If fLoc.ShowDialog = DialogResult.OK Then
			m_Model.Transformation = fLoc.LocateData
		End If
	End Sub

	Private Sub cboCompCat_SelectedIndexChanged (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCompCat.SelectedIndexChanged
		' If the category matches no case, the type combo falls back to the category names
		' themselves. Setting SelectedIndex to 0 afterwards expects the chosen list to be
		' non-empty.
		Dim eCompCat As eComponentCategories = CType(cboCompCat.SelectedIndex, eComponentCategories)

		Dim nms As [String]() = xApp.GetEnumDescriptionArray(GetType(eComponentCategories))

		Select Case eCompCat
			Case eComponentCategories.Pipes
				nms = xApp.GetEnumDescriptionArray(GetType(eComponentPipes))
			Case eComponentCategories.Tubes
				nms = xApp.GetEnumDescriptionArray(GetType(eComponentTubes))
			Case eComponentCategories.PlatesRect
				nms = xApp.GetEnumDescriptionArray(GetType(eComponentPlatesRectangular))
			Case eComponentCategories.PlatesCircular
				nms = xApp.GetEnumDescriptionArray(GetType(eComponentPlatesCircular))
			Case eComponentCategories.Transitions
				nms = xApp.GetEnumDescriptionArray(GetType(eComponentTransitions))
			Case eComponentCategories.Connections
				nms = xApp.GetEnumDescriptionArray(GetType(eComponentConnections))
		End Select

		cboCompType.Items.Clear
		cboCompType.Items.AddRange(nms)
		cboCompType.SelectedIndex = 0
	End Sub

	''' <summary>
	''' Appends an edited clone of the selected component to the end of the list and model. Unlike
	''' modify, this passes True, so the DX11 scene is rebuilt directly.
	''' </summary>
	Private Sub btnAddCopy_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCopy.Click
		Dim lstMainSelectedIndex As Integer = lstMain.SelectedIndex
		If lstMainSelectedIndex <> -1 Then
			Dim myComp As cTemplateComponent = m_Model.Components(lstMainSelectedIndex)
			Dim fObj As New fObjectEditor
			fObj.Text = "Add Copy of Component"
			fObj.Component = CType(myComp.Clone, cTemplateComponent)

			If fObj.ShowDialog = DialogResult.OK Then
				Call lstMain.Items.Add(fObj.Component)
				Call m_Model.Components.Add(fObj.Component)
				lstMain.SelectedIndex = lstMain.Items.Count - 1
				Call m_Model.UpdateComponentMesh()
				Dim tB As sBounds3D = m_Model.ComputeBounds
				Call tB.Scale(1.0 / xApp.CordFactor, 1.0 / xApp.CordFactor, 1.0 / xApp.CordFactor)
				myDispSet.ViewSetting.SetView(tB)
				myDispSet.ViewSetting.SetView3D(cModelViewSetting.eViewProjectionTypes.Perspective)
				UpdateModelAndView(True)
				m_ComponentBackup = Nothing
				UpdateEditButtons()
			End If
		End If
	End Sub

	''' <summary>
	''' Rebuilds the whole DX11 system from the current model, which also resets the camera from the
	''' view settings, and then selects rotation mode.
	''' </summary>
	Private Sub ToolReset_Click (ByVal sender As Object, ByVal e As EventArgs) Handles ToolReset.Click
		Call Me.UpdateModelAndView(True)
		Me.ToolRotate_Click(Nothing, Nothing)
	End Sub

	Private Sub ToolZoomIn_Click (ByVal sender As Object, ByVal e As EventArgs) Handles ToolZoomIn.Click
		' Zooms by faking a wheel event at the centre of the picture box with delta 1; zoom out
		' uses -1. A 400 by 300 box sends the point (200, 150).
		Dim mouseClick As New MouseEventArgs(MouseButtons.None, 0, CInt(Me.picMain.Width / 2), CInt(Me.picMain.Height / 2), 1)
		Me.picMain_MouseWheel(Me.picMain, mouseClick)
	End Sub

	Private Sub ToolZoomOut_Click (ByVal sender As Object, ByVal e As EventArgs) Handles ToolZoomOut.Click
		Dim mouseClick As New MouseEventArgs(MouseButtons.None, 0, CInt(Me.picMain.Width / 2), CInt(Me.picMain.Height / 2), -1)
		Me.picMain_MouseWheel(Me.picMain, mouseClick)
	End Sub

	Private Sub ToolRotate_Click (ByVal sender As Object, ByVal e As EventArgs) Handles ToolRotate.Click
		' sys must already exist, since these mode changes dereference it without a check.
		sys.CurrentMouseMode = "DynamicRotation"
		sys.FixedMouseMode = True
	End Sub

	Private Sub ToolPan_Click (ByVal sender As Object, ByVal e As EventArgs) Handles ToolPan.Click
		sys.CurrentMouseMode = "Pan"
		sys.FixedMouseMode = True
	End Sub

	''' <summary>
	''' Modify, Add Copy and Delete need a selected row in a non-empty list. Undo additionally needs
	''' a pending delete snapshot.
	''' </summary>
	Private Sub UpdateEditButtons ()
		If (lstMain.Items.Count > 0) AndAlso (lstMain.SelectedIndex >= 0) Then
			btnModify.Enabled = True
			btnAddCopy.Enabled = True
			btnDelete.Enabled = True
			If Not m_ComponentBackup Is Nothing Then
				btnUndo.Enabled = True
			Else
				btnUndo.Enabled = False
			End If
		Else
			btnModify.Enabled = False
			btnAddCopy.Enabled = False
			btnDelete.Enabled = False
			btnUndo.Enabled = False
		End If
	End Sub

	''' <summary>
	''' True calls UpdateModelAndView(False), which builds the system only if it is Nothing, and
	''' then renders a frame. False goes to the parameterless private overload, which either builds
	''' the view or just renders.
	''' </summary>
	Public Sub RefreshView (ByVal inRset As Boolean)
		If inRset Then
			UpdateModelAndView(False)
			sys.RenderFrame
		Else
			RefreshView
		End If
	End Sub

	''' <summary>
	''' Builds a Size by Size bitmap filled with one opaque colour, one SetPixel at a time. A size
	''' of 32 means 1024 calls.
	''' </summary>
	Private Function GetImageWithFillColor1 (ByVal inColor As Integer, ByVal Size As Integer) As Bitmap
		Dim nX As Integer
		Dim nY As Integer

		Dim tImage As Bitmap = New Bitmap(Size, Size)
		Dim tC As Color = GetColorFromInteger(inColor, 255)

		For nY = 0 To Size - 1
			For nX = 0 To Size - 1
				tImage.SetPixel(nX, nY, tC)
			Next nX
		Next nY

		Return tImage
	End Function

	''' <summary>
	''' Unpacks an integer in the layout of VB's RGB function, blue * 65536 + green * 256 + red.
	''' RGB(119, 136, 153) is 10061943, which gives B = 153, a remainder of 34935, G = 136 and R =
	''' 119. The alpha value is clamped to 0 to 255.
	''' </summary>
	Private Function GetColorFromInteger (ByVal InValue As Integer, Optional ByVal TransFactor As Integer = 255) As Color
		Dim tValue As Double = InValue
		Dim tColor As Color
		Dim R As Integer
		Dim G As Integer
		Dim B As Integer = CInt(Int(tValue / 256 / 256))
		Dim tTVal As Double = tValue - (B * 256 * 256)
		G = CInt(Int(tTVal / 256))
		R = CInt(Int(tTVal - G * 256))

		If TransFactor > 255 Then TransFactor = 255
		If TransFactor < 0 Then TransFactor = 0

		tColor = Color.FromArgb(TransFactor, R, G, B)
		Return tColor
	End Function


	''' <summary>
	''' GetVerticesForFloor sets this field and IntiailizeModelFloor reads it as its last vertex
	''' index. VB names are case-insensitive, so totalFaces in those methods is this field.
	''' </summary>
	Dim TotalFaces As Integer

	' DirectX system object.
	Private sys As ZenvoTia.DX11.System.System

	''' <summary>
	''' Starting camera values only. InitializeSystem overwrites both from the view settings before
	''' the camera is created.
	''' </summary>
	Private EyePosition As New SharpDX.Vector3(1200, 1200, 1300)
	Private FocusPosition As New SharpDX.Vector3(432, 432, 288)

	''' <summary>
	''' Creates a DX11 system only when none exists or inRenewDx is True, shutting the old one down
	''' first. With False and an existing system, nothing happens. If initialization fails, the new
	''' object stays assigned but the picture box is hidden.
	''' </summary>
	Private Sub StartRenderedView (Optional ByVal inRenewDx As Boolean = False)
		Dim nS(0) As String
		If (sys Is Nothing) OrElse inRenewDx Then
			If Not sys Is Nothing Then sys.Shutdown()
			sys = New ZenvoTia.DX11.System.System

			If InitializeSystem(sys) Then
				sys.Enabled = True
				sys.Run(picMain, nS)
				sys.RenderFrame()
				sys.CurrentMouseMode = "DynamicRotation"
				sys.FixedMouseMode = True
			Else
				picMain.Visible = False
			End If
		End If

	End Sub

	Private Function InitializeSystem (ByRef ts As ZenvoTia.DX11.System.System) As Boolean
		Dim nS(0) As String

		' The model needs its display settings and a fresh mesh before its bounds are computed.
		' The bounds, camera, triangles and lines below are all derived from it.
		m_Model.DisplaySettings = myDispSet
		m_Model.UpdateComponentMesh()
		Dim tB As sBounds3D = m_Model.ComputeBounds
		Call tB.Scale(1.0 / xApp.CordFactor, 1.0 / xApp.CordFactor, 1.0 / xApp.CordFactor)
		myDispSet.ViewSetting.SetView(tB)

		Dim d2 As Double = tB.WidthX / 2

		' After the view is set, the bounds box is changed by AverageSize and ExpandShrink, and
		' that changed box sizes the floor. dm is twice its diagonal: a diagonal of 50 gives dm =
		' 100 and a walk step of 1.
		tB.AverageSize()

		Dim dm As Double = tB.DiagonalLength * 2
		tB.ExpandShrink(1.2, 1.2, 1.2, False)

		FocusPosition = New SharpDX.Vector3(CSng(myDispSet.ViewSetting.Focus.X), CSng(myDispSet.ViewSetting.Focus.Y), CSng(myDispSet.ViewSetting.Focus.Z))
		EyePosition = New SharpDX.Vector3(CSng(myDispSet.ViewSetting.Eye.X), CSng(myDispSet.ViewSetting.Eye.Y), CSng(myDispSet.ViewSetting.Eye.Z))

		Dim tImages As Integer = RGB(119, 136, 153)
		Dim TColor As Integer = RGB(100, 136, 180)

		Dim LineColor As Integer = RGB(255, 0, 0)
		Dim tClearColor As Integer = RGB(240, 240, 240)

		Dim tLayerImage1 As Bitmap = GetImageWithFillColor1(tImages, 32)
		Dim tLayerImage2 As Bitmap = GetImageWithFillColor1(TColor, 32)
		Dim tLineImage As Bitmap = GetImageWithFillColor1(LineColor, 32)

		Dim tClearImage As Bitmap = GetImageWithFillColor1(tClearColor, 32)

		' Configuration, windows, input and graphics are set up in this order, and a failed stage
		' returns False. StartRenderedView then hides the picture box.
		If Not ts.InitializeConfiguration("Dx view", picMain.Width, picMain.Height) Then
			Return False
		End If

		ts.InitializeWindows(picMain)

		' Initialize the system input.
		If Not ts.InitializeInput() Then
			Return False
		End If

		ReDim nS(0)
		If Not ts.InitializeGraphics(picMain, nS) Then
			Return False
		End If

		Try
			Dim myGraphics As ZenvoTia.DX11.Graphics.Graphics = ts.Graphics
			' Clip planes and zoom scale with the distance from eye to focus. At a distance of
			' 1000, the near plane is 10, the depth 10000 and the zoom factor 10.
			Dim dw As Double = (EyePosition - FocusPosition).Length()
			ts.SetScreenNear(CSng(dw * 0.01))
			ts.SetScreendepth(CSng(dw * 10))
			ts.SetZoomFactor(CSng(dw * 0.01))

			myGraphics.InitializeD3D(ts.Configuration, picMain.Handle, nS)

			myGraphics.InitializeCamera(EyePosition.X, EyePosition.Y, EyePosition.Z, FocusPosition.X, FocusPosition.Y, FocusPosition.Z)

			' Line and triangle buffers are uploaded only when they are non-empty. The floor is
			' always added.
			Dim tLines As Lines.ModelFormat() = InitializeConnectionLines()

			If tLines.Length > 0 Then
				myGraphics.InitializeFrameLines(tLines, tClearImage)
			End If

			' True makes each triangle emit its corners in the order Pt1, Pt2, Pt3.
			Dim tTExts As UnShaddedNormalAreas.ModelFormat() = InitializeConnectionUnShaddedArea(True)

			If tTExts.Length > 0 Then
				myGraphics.InitializeUnShaddedNormalAreas(tTExts, tClearImage, "")
			End If

			Dim tModel() As Model.ModelFormat = IntiailizeModelFloor(tB)
			myGraphics.InitializeFloorModel(tModel, tClearImage)

			' Initialize the light shader object.
			myGraphics.InitializeLightShader(picMain.Handle)
			myGraphics.InitializeLight()
			myGraphics.InitializeSpotLightShader(picMain.Handle)
			myGraphics.InitializeSpotLight()
			myGraphics.InitializeColorShader(picMain.Handle)
			myGraphics.InitializeColorShaderW(picMain.Handle)
			myGraphics.InitializeColorNormalShader(picMain.Handle)
			myGraphics.InitializeColorNormal2Shader(picMain.Handle)

			myGraphics.InitializeTextureShader(picMain.Handle)
			myGraphics.InitializeReflectionShader(picMain.Handle)
			myGraphics.InitializeRenderTexture(picMain.Handle, ts.Configuration.Width, ts.Configuration.Height)
			myGraphics.InitializeDepthShader(picMain.Handle)
			myGraphics.InitializeShadowShader(picMain.Handle)
			myGraphics.InitializeColorShader(picMain.Handle)

			myGraphics = Nothing

			' ts is the sys field passed ByRef, so this sets the walk step on the object that was
			' just initialized.
			sys.SetWalkStep(dm / 100)
		Catch ex As Exception
			' Any exception during graphics setup is reported as a failed initialization.
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Negative input is made positive first. For values above 16777216, whole multiples of
	''' 16777216 are removed and become the alpha, returned through Tfactor as 255 minus their
	''' count: 2 * 16777216 + 255 gives alpha 253 and red 255. Exactly 16777216 is not split, so its
	''' blue part of 256 is clamped to 255. An exception returns the default Color.
	''' </summary>
	Friend Function ConvertIntegerToColor ( _
		ByVal InColor As Integer, Optional ByRef Tfactor As Integer = 255 _
		) As Color
		Dim myForeColor As New Color
		Try
			InColor = Math.Abs(InColor)

			If InColor > (256 * 256 * 256) Then
				Dim lRr As Integer = CInt(Int(InColor / 256 / 256 / 256))
				InColor = CInt(InColor - (lRr * 256 * 256 * 256))
				Tfactor = lRr
				Tfactor = 255 - Tfactor
			End If
			Dim B As Integer = CInt(Int(InColor / 256 / 256))
			Dim tTVal As Double = InColor - (B * 256 * 256)
			Dim G As Integer = CInt(Int(tTVal / 256))
			Dim R As Integer = CInt(tTVal - (G * 256))

			If R > 255 Then R = 255
			If G > 255 Then G = 155
			If B > 255 Then B = 255

			myForeColor = Color.FromArgb(Tfactor, R, G, B)
		Catch ex As Exception
			Return myForeColor
		End Try
		Return myForeColor
	End Function

	''' <summary>
	''' Flattens the model triangles into a vertex list, three vertices per triangle, with
	''' per-vertex normals and one fixed slate-grey colour. Entities that are not triangles are
	''' skipped.
	''' </summary>
	Private Function InitializeConnectionUnShaddedArea ( _
		ByVal Reverseit As Boolean _
		) As UnShaddedNormalAreas.ModelFormat()
		Dim nMeshSize As Integer

		Dim tGMs As cGMEntities = m_Model.GetModelTriangles(myDispSet)
		Dim tTotalItems As Integer = tGMs.Items.Count
		Dim tTexts() As UnShaddedNormalAreas.ModelFormat
		' Sized for three vertices per entity, then trimmed at the end to the vertices actually
		' written.
		ReDim tTexts(tTotalItems * 3 - 1)

		nMeshSize = -1

		For nI As Integer = 0 To tTotalItems - 1
			If TypeOf tGMs.Item(nI) Is cGMTriangle Then
				Dim tFram As cGMTriangle = CType(tGMs.Item(nI), cGMTriangle)
				nMeshSize += 1
				Dim tTfactor As Integer = 255
				Dim tClrNew As Color = Color.FromArgb(tTfactor, 119, 136, 153)

				' False writes the corners as Pt3, Pt2, Pt1 and True writes Pt1, Pt2, Pt3, which
				' reverses the winding order of each triangle.
				If Not Reverseit Then
					With tTexts(nMeshSize)
						.X = tFram.Pt3.X
						.Y = tFram.Pt3.Y
						.Z = tFram.Pt3.Z
						.NX = tFram.N3.X
						.NY = tFram.N3.Y
						.NZ = tFram.N3.Z
					End With
				Else
					With tTexts(nMeshSize)
						.X = tFram.Pt1.X
						.Y = tFram.Pt1.Y
						.Z = tFram.Pt1.Z
						.NX = tFram.N1.X
						.NY = tFram.N1.Y
						.NZ = tFram.N1.Z
					End With
				End If

				' Channels are divided by 256, so 119, 136 and 153 become about 0.465, 0.531 and
				' 0.598. The alpha is 255 / 255 = 1.
				Dim tClrNew1 As New SharpDX.Color4(CSng(tClrNew.R / 256), CSng(tClrNew.G / 256), CSng(tClrNew.B / 256), _
												CSng(tTfactor / 255))

				tTexts(nMeshSize).Clr = tClrNew1

				nMeshSize += 1
				With tTexts(nMeshSize)
					.X = tFram.Pt2.X
					.Y = tFram.Pt2.Y
					.Z = tFram.Pt2.Z
					.NX = tFram.N2.X
					.NY = tFram.N2.Y
					.NZ = tFram.N2.Z
				End With
				Dim tClrNew2 As New SharpDX.Color4(CSng(tClrNew.R / 256), CSng(tClrNew.G / 256), CSng(tClrNew.B / 256), _
											   CSng(tTfactor / 255))

				tTexts(nMeshSize).Clr = tClrNew2

				nMeshSize += 1
				If Not Reverseit Then
					With tTexts(nMeshSize)
						.X = tFram.Pt1.X
						.Y = tFram.Pt1.Y
						.Z = tFram.Pt1.Z
						.NX = tFram.N1.X
						.NY = tFram.N1.Y
						.NZ = tFram.N1.Z
					End With
				Else
					With tTexts(nMeshSize)
						.X = tFram.Pt3.X
						.Y = tFram.Pt3.Y
						.Z = tFram.Pt3.Z
						.NX = tFram.N3.X
						.NY = tFram.N3.Y
						.NZ = tFram.N3.Z
					End With
				End If

				Dim tClrNew3 As New SharpDX.Color4(CSng(tClrNew.R / 256), CSng(tClrNew.G / 256), CSng(tClrNew.B / 256), _
												  CSng(tTfactor / 255))

				tTexts(nMeshSize).Clr = tClrNew3
			End If
		Next

		' If no entity was a triangle, nothing is trimmed and the array keeps its first length.
		If nMeshSize > -1 Then
			ReDim Preserve tTexts(nMeshSize)
		End If

		InitializeConnectionUnShaddedArea = tTexts
	End Function

	''' <summary>
	''' Returns the unnormalized cross product of the vectors from the triangle's centroid to Pt1
	''' and to Pt2. The three components go in indices 1 to 3 with index 0 set to 0, the layout
	''' ChangeColorForLightWithDistance reads.
	''' </summary>
	Private Function GetPlaneDirection (ByVal aTri As cGMTriangle) As Double()
		Dim VLeft As New SharpDX.Vector3
		Dim VRight As New SharpDX.Vector3
		Dim cenX, cenY, cenZ As Double

		cenX = (aTri.Pt1.X + aTri.Pt2.X + aTri.Pt3.X) / 3
		cenY = (aTri.Pt1.Y + aTri.Pt2.Y + aTri.Pt3.Y) / 3
		cenZ = (aTri.Pt1.Z + aTri.Pt2.Z + aTri.Pt3.Z) / 3

		VLeft.X = CSng(aTri.Pt1.X - cenX)
		VLeft.Y = CSng(aTri.Pt1.Y - cenY)
		VLeft.Z = CSng(aTri.Pt1.Z - cenZ)

		VRight.X = CSng(aTri.Pt2.X - cenX)
		VRight.Y = CSng(aTri.Pt2.Y - cenY)
		VRight.Z = CSng(aTri.Pt2.Z - cenZ)

		Dim planeNormal As SharpDX.Vector3 = SharpDX.Vector3.Cross(VLeft, VRight)

		Return New Double() {0, planeNormal.X, planeNormal.Y, planeNormal.Z}
	End Function

	''' <summary>
	''' Shades a packed colour in place. The dot product of LightDir and PlaneNormal (indices 1 to
	''' 3) is multiplied by 5 and by the squared ratio of lDist to 1.3 times the camera-to-focus
	''' distance. The result is made non-negative and blended toward 1 by ColorDarkness. sys must
	''' exist, because the camera is read from it.
	''' </summary>
	Public Sub ChangeColorForLightWithDistance (ByRef color As Integer, ByRef ColorDarkness As Double, ByRef PositiveShowing As Boolean, ByVal xo As Double, ByVal yo As Double, ByVal zo As Double, ByVal PlaneNormal As Double(),
												ByVal LightDir As Double(), ByVal AmbientLightColor As Integer, ByVal UseAmbientLight As Boolean, ByVal AmbientLightIntensity As Double)
		Dim lDist AS Double

		Dim gX As Double
		Dim gY As Double
		Dim gZ As Double
		Dim mDistance As Double

		Dim MyCam As SharpDX.Vector3 = sys.Graphics.Camera.GetPosition
		Dim MyFocus As SharpDX.Vector3 = sys.Graphics.Camera.GetFocus

		mDistance = (MyFocus - MyCam).Length()
		mDistance *= 1.3

		gX = MyFocus.X
		gY = MyFocus.Y
		gZ = MyFocus.Z
		lDist = Math.Sqrt((xo - gX) ^ 2 + (yo + gY) ^ 2 + (zo - gZ) ^ 2)

		' Zero distances are replaced by 1, so the ratio below never divides by zero.
		If (lDist = 0) Then
			lDist = 1
		End If
		If mDistance = 0 Then
			mDistance = 1
		End If

		Dim red As Integer, green As Integer, blue As Integer
		Dim aredCoef As Integer
		Dim agreenCoef As Integer

		aredCoef = 65536
		agreenCoef = 256
		blue = CInt(Math.Floor(color / aredCoef))
		green = CInt(Math.Floor((color - blue * aredCoef) / agreenCoef))
		red = color - blue * aredCoef - green * agreenCoef

		Dim colorSharper As Double = ((LightDir(1) * PlaneNormal(1)) + (LightDir(2) * PlaneNormal(2)) + (LightDir(3) * PlaneNormal(3))) * ((lDist ^ 2) / (mDistance ^ 2)) * 5

		' With PositiveShowing the factor becomes its absolute value. Otherwise it is negated and
		' negatives are clipped to 0, so only a negative dot product gives light.
		If Not PositiveShowing Then
			colorSharper = -colorSharper
		End If
		If (PositiveShowing AndAlso (colorSharper < 0)) Then
			colorSharper = -colorSharper
		End If
		If (colorSharper < 0) Then
			colorSharper = 0
		End If

		' Example: ColorDarkness 0.5 and a factor of 0.2 give 1 - 0.5 * 0.8 = 0.6, so each channel
		' keeps 60 percent. A darkness of 0 leaves the colour unchanged.
		colorSharper = 1 - ColorDarkness * (1 - colorSharper)

		Dim tBr As Integer
		Dim tBg As Integer
		Dim tBb As Integer
		If Not UseAmbientLight Then
			Try
				blue = CInt(Math.Floor((blue * colorSharper) + 0))
				green = CInt(Math.Floor((green * colorSharper) + 0))
				red = CInt(Math.Floor((red * colorSharper) + 0))
			Catch ex As Exception
			End Try
		Else
			' With ambient light, each channel of AmbientLightColor times AmbientLightIntensity is
			' added after scaling. The sums are clamped to 255 before the colour is repacked.
			GetColorRGB(AmbientLightColor, tBr, tBg, tBb)

			Try
				blue = CInt(Math.Floor((blue * colorSharper) + (tBb * AmbientLightIntensity)))
				green = CInt(Math.Floor((green * colorSharper) + (tBg * AmbientLightIntensity)))
				red = CInt(Math.Floor((red * colorSharper) + (tBr * AmbientLightIntensity)))
			Catch ex As Exception
			End Try
		End If

		If blue > 255 Then blue = 255
		If green > 255 Then green = 255
		If red > 255 Then red = 255
		color = CInt(blue * aredCoef + green * agreenCoef + red)
	End Sub

	''' <summary>
	''' Splits a packed colour into its three channels: 65793 (1 * 65536 + 1 * 256 + 1) gives red 1,
	''' green 1 and blue 1.
	''' </summary>
	Public Sub GetColorRGB (ByVal InColor As Integer, ByRef Red As Integer, ByRef green As Integer, ByRef Blue As Integer)
		Const aredCoef As Double = 65536
		Const agreenCoef As Integer = 256

		Blue = CInt(Math.Floor(InColor / aredCoef))
		Dim tr As Integer = CInt(InColor - Blue * aredCoef)
		green = CInt(Math.Floor(tr / agreenCoef))
		tr -= green * agreenCoef
		Red = tr
	End Sub

	''' <summary>
	''' Flattens triangles like InitializeConnectionUnShaddedArea, but stores texture coordinates
	''' instead of a colour. In both orders Pt1 gets (0, 1), Pt2 gets (1, 0) and Pt3 gets (0, 0).
	''' </summary>
	Private Function InitializeConnection ( _
		ByVal Reverseit As Boolean _
		) As Model.ModelFormat()
		Dim nMeshSize As Integer

		Dim tGMs As cGMEntities = m_Model.GetModelTriangles(myDispSet)
		Dim tTotalItems As Integer = tGMs.Items.Count
		Dim tTexts() As Model.ModelFormat
		ReDim tTexts(tTotalItems * 3 - 1)

		nMeshSize = -1

		For nI As Integer = 0 To tTotalItems - 1
			If TypeOf tGMs.Item(nI) Is cGMTriangle Then
				Dim tFram As cGMTriangle = CType(tGMs.Item(nI), cGMTriangle)
				nMeshSize += 1
				If Not Reverseit Then
					With tTexts(nMeshSize)
						.X = tFram.Pt3.X
						.Y = tFram.Pt3.Y
						.Z = tFram.Pt3.Z
						.NX = tFram.N3.X
						.NY = tFram.N3.Y
						.NZ = tFram.N3.Z
						.TU = 0
						.TV = 0
					End With
				Else
					With tTexts(nMeshSize)
						.X = tFram.Pt1.X
						.Y = tFram.Pt1.Y
						.Z = tFram.Pt1.Z
						.NX = tFram.N1.X
						.NY = tFram.N1.Y
						.NZ = tFram.N1.Z
						.TU = 0
						.TV = 1
					End With
				End If

				nMeshSize += 1
				With tTexts(nMeshSize)
					.X = tFram.Pt2.X
					.Y = tFram.Pt2.Y
					.Z = tFram.Pt2.Z
					.NX = tFram.N2.X
					.NY = tFram.N2.Y
					.NZ = tFram.N2.Z
					.TU = 1
					.TV = 0
				End With

				nMeshSize += 1
				If Not Reverseit Then
					With tTexts(nMeshSize)
						.X = tFram.Pt1.X
						.Y = tFram.Pt1.Y
						.Z = tFram.Pt1.Z
						.NX = tFram.N1.X
						.NY = tFram.N1.Y
						.NZ = tFram.N1.Z
						.TU = 0
						.TV = 1
					End With
				Else
					With tTexts(nMeshSize)
						.X = tFram.Pt3.X
						.Y = tFram.Pt3.Y
						.Z = tFram.Pt3.Z
						.NX = tFram.N3.X
						.NY = tFram.N3.Y
						.NZ = tFram.N3.Z
						.TU = 0
						.TV = 0
					End With
				End If
			End If
		Next

		If nMeshSize > -1 Then
			ReDim Preserve tTexts(nMeshSize)
		End If

		InitializeConnection = tTexts
	End Function

	''' <summary>
	''' Sequential layout keeps the fields in memory in their declared order: position as a
	''' four-component vector, then normal, colour and texture coordinates.
	''' </summary>
	<StructLayout(LayoutKind.Sequential)>
	Public Structure strData2
		Public pos As SharpDX.Vector4
		Public norm As SharpDX.Vector3
		Public color As SharpDX.Vector4
		Public tex As SharpDX.Vector2
	End Structure


	''' <summary>
	''' Emits two vertices per model line, both with the line's colour. The alpha comes from the
	''' Tfactor that ConvertIntegerToColor returns by reference.
	''' </summary>
	Private Function InitializeConnectionLines() As Lines.ModelFormat()
		Dim nMeshSize As Integer

		Dim tGMs As cGMEntities = m_Model.GetModelLines(myDispSet)
		Dim tTotalItems As Integer = tGMs.Count
		Dim tCons() As Lines.ModelFormat
		ReDim tCons(tTotalItems * 2 - 1)

		nMeshSize = -1

		For nI As Integer = 0 To tTotalItems - 1
			If TypeOf tGMs.Item(nI) Is cGMLine Then
				Dim tLine As cGMLine = CType(tGMs.Item(nI), cGMLine)
				nMeshSize += 1
				Dim tTfactor As Integer = 255
				Dim tClrNew = ConvertIntegerToColor(tLine.Color, tTfactor)

				Dim tClrNew1 As New SharpDX.Color4(CSng(tClrNew.R / 256), CSng(tClrNew.G / 256), CSng(tClrNew.B / 256),
												CSng(tTfactor / 255))

				With tCons(nMeshSize)
					.X = tLine.Pt1.X
					.Y = tLine.Pt1.Y
					.Z = tLine.Pt1.Z
				End With

				tCons(nMeshSize).Clr = tClrNew1

				nMeshSize += 1

				With tCons(nMeshSize)
					.X = tLine.Pt2.X
					.Y = tLine.Pt2.Y
					.Z = tLine.Pt2.Z
				End With

				tCons(nMeshSize).Clr = tClrNew1
			End If
		Next

		If nMeshSize > -1 Then
			ReDim Preserve tCons(nMeshSize)
		End If

		InitializeConnectionLines = tCons
	End Function

	''' <summary>
	''' Copies the floor vertices into the model format, dropping their colour field.
	''' GetVerticesForFloor leaves totalFaces at 5, its last index, so all six vertices are copied.
	''' </summary>
	Private Function IntiailizeModelFloor(tB As sBounds3D) As Model.ModelFormat()
		Dim listVertices As List(Of strData2) = New List(Of strData2)            ' This is a list to add the vertices data to.

		Dim vertices = GetVerticesForFloor(tB)        ' Load the vertex array with data.

		For i = 0 To totalFaces + 1 - 1
			listVertices.Add(vertices(i))
		Next
		Dim InCount1 = listVertices.Count - 1

		Dim tCons(0 To InCount1) As Model.ModelFormat
		For nI As Integer = 0 To InCount1
			With tCons(nI)
				.X = CSng(listVertices(nI).pos.X)
				.Y = CSng(listVertices(nI).pos.Y)
				.Z = CSng(listVertices(nI).pos.Z)
				.NX = CSng(listVertices(nI).norm.X)
				.NY = CSng(listVertices(nI).norm.Y)
				.NZ = CSng(listVertices(nI).norm.Z)
				.TU = CSng(listVertices(nI).tex.X)
				.TV = CSng(listVertices(nI).tex.Y)
			End With
		Next

		Return tCons
	End Function

	''' <summary>
	''' Builds a flat square floor of two triangles at the lowest Z of the bounds, with normal (0,
	''' 0, 1). The larger of the X and Y spans is added on every side: X from 0 to 10 and Y from 0
	''' to 4 give a floor from -10 to 20 in X and -10 to 14 in Y.
	''' </summary>
	Private Function GetVerticesForFloor(tB As sBounds3D) As strData2()

		' Store the total number of triangles this model has inside the index variable.
		totalFaces = 1

		' totalFaces is 1 at this point, so the array holds 6 vertices, two triangles of three.
		Dim myVertices(0 To totalFaces * 3 * 2 - 1) As strData2

		Dim tTexYFactor As Double = 1
		Dim tTexXFactor As Double = 1
		Dim nCount As Integer = -1

		Dim tNorm As New SharpDX.Vector3(0, 0, 1)
		tNorm.Normalize()
		Dim tColor As New SharpDX.Vector4(1 / 4, 1 / 4, 1 / 4, 1)

		' Taking at least 1 keeps a model that is a single point, or flat along an axis, from
		' producing a zero-size floor.
		Dim tDX As Double = Math.Max(Math.Abs(tB.MaxX - tB.MinX), 1)
		Dim tDy As Double = Math.Max(Math.Abs(tB.MaxY - tB.MinY), 1)


		If tDX > tDy Then
			tDy = tDX
		Else
			tDX = tDy
		End If

		Dim myX1 As Double
		Dim myX2 As Double
		Dim myY1 As Double
		Dim myY2 As Double

		myX1 = tB.MinX - tDX
		myX2 = tB.MaxX + tDX
		myY1 = tB.MinY - tDy
		myY2 = tB.MaxY + tDy

		Dim mydz As Double = tB.MinZ

		nCount += 1
		myVertices(nCount).pos = New SharpDX.Vector4(CSng(myX1), CSng(myY1), CSng(mydz), 0)
		myVertices(nCount).norm = New SharpDX.Vector3(tNorm.X, tNorm.Y, tNorm.Z)
		myVertices(nCount).color = tColor
		' With both factors at 1, the texture coordinates equal the vertex's X and Y position.
		myVertices(nCount).tex = New SharpDX.Vector2(CSng(myVertices(nCount).pos.X / tTexXFactor), CSng(myVertices(nCount).pos.Y / tTexYFactor))

		nCount += 1
		myVertices(nCount).pos = New SharpDX.Vector4(CSng(myX2), CSng(myY1), CSng(mydz), 0)
		myVertices(nCount).norm = New SharpDX.Vector3(tNorm.X, tNorm.Y, tNorm.Z)
		myVertices(nCount).color = tColor
		myVertices(nCount).tex = New SharpDX.Vector2(CSng(myVertices(nCount).pos.X / tTexXFactor), CSng(myVertices(nCount).pos.Y / tTexYFactor))

		nCount += 1
		myVertices(nCount).pos = New SharpDX.Vector4(CSng(myX2), CSng(myY2), CSng(mydz), 0)
		myVertices(nCount).norm = New SharpDX.Vector3(tNorm.X, tNorm.Y, tNorm.Z)
		myVertices(nCount).color = tColor
		myVertices(nCount).tex = New SharpDX.Vector2(CSng(myVertices(nCount).pos.X / tTexXFactor), CSng(myVertices(nCount).pos.Y / tTexYFactor))


		' The second triangle reuses the corners (x1, y1) and (x2, y2) to complete the rectangle.
		' Both triangles run counter-clockwise when seen from +Z.
		nCount += 1
		myVertices(nCount).pos = New SharpDX.Vector4(CSng(myX1), CSng(myY1), CSng(mydz), 0)
		myVertices(nCount).norm = New SharpDX.Vector3(tNorm.X, tNorm.Y, tNorm.Z)
		myVertices(nCount).color = tColor
		myVertices(nCount).tex = New SharpDX.Vector2(CSng(myVertices(nCount).pos.X / tTexXFactor), CSng(myVertices(nCount).pos.Y / tTexYFactor))

		nCount += 1
		myVertices(nCount).pos = New SharpDX.Vector4(CSng(myX2), CSng(myY2), CSng(mydz), 0)
		myVertices(nCount).norm = New SharpDX.Vector3(tNorm.X, tNorm.Y, tNorm.Z)
		myVertices(nCount).color = tColor
		myVertices(nCount).tex = New SharpDX.Vector2(CSng(myVertices(nCount).pos.X / tTexXFactor), CSng(myVertices(nCount).pos.Y / tTexYFactor))

		nCount += 1
		myVertices(nCount).pos = New SharpDX.Vector4(CSng(myX1), CSng(myY2), CSng(mydz), 0)
		myVertices(nCount).norm = New SharpDX.Vector3(tNorm.X, tNorm.Y, tNorm.Z)
		myVertices(nCount).color = tColor
		myVertices(nCount).tex = New SharpDX.Vector2(CSng(myVertices(nCount).pos.X / tTexXFactor), CSng(myVertices(nCount).pos.Y / tTexYFactor))


		' Sets totalFaces to 5, the last vertex index, which IntiailizeModelFloor uses as its loop
		' bound.
		totalFaces = UBound(myVertices)
		Return myVertices
	End Function

	''' <summary>
	''' Any exception from building the render view is swallowed, so a failure leaves the form open
	''' without a scene.
	''' </summary>
	Private Sub UpdateModelAndView(Optional ByVal inRenewDx As Boolean = False)
		Try
			StartRenderedView(inRenewDx)
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Builds the view if it does not exist yet. Otherwise it only redraws, ignoring any rendering
	''' error.
	''' </summary>
	Private Sub RefreshView()
		If sys Is Nothing Then
			UpdateModelAndView(False)
			Return
		End If
		Try
			sys.RenderFrame()
		Catch ex As Exception

		End Try
	End Sub

End Class
