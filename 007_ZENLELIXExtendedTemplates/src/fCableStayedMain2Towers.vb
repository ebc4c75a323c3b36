' Edits the parameters of a two-tower cable-stayed bridge template and exports the resulting model
' to SAP2000. On load the form marks its numeric text boxes, sets the application units to
' millimetres, newtons and Celsius, builds a default bridge and its SAP model, fills fields and
' combo boxes from the bridge, then clears every Edited flag. Leave handlers parse each field and
' replace it with the value validated by the bridge's first sub-property object. Before the model
' or component dialogs open, edited fields decide which update flags the bridge receives and all
' values are written back; OK builds a fresh SAP model from the bridge and exports it.
Imports ZENLELIX.ZenvoTia

Public Class fCableStayedMain2Towers

#Region " Member Data "
    ''' <summary>
    ''' The bridge the form reads from and writes to; it is replaced by the edited copy when the
    ''' component dialog returns OK.
    ''' </summary>
    Private m_Bridge As cCableStayedBridgeTwoTowrs
    ''' <summary>
    ''' SAP model derived from m_Bridge, rebuilt at load and after component edits and handed to the
    ''' model view; the OK button builds its own model instead of using this one.
    ''' </summary>
    Private m_SAPModel As cModelForSAP
    ''' <summary>
    ''' True while the load sequence runs and set False as its last step.
    ''' </summary>
    Private m_Loading As Boolean = True
    ''' <summary>
    ''' ProcessProgramName and ProcessID together choose the export target in cmdOK_Click; both must
    ''' be non-empty, and ProcessID must be integer text because it goes through CInt.
    ''' </summary>
    Public ProcessProgramName As String
    Public ProcessID As String
    Public ForceUnit As cUnits.eForce
    Public LengthUnit As cUnits.eLength
    Public TempratureUnit As cUnits.eTemperature
    ''' <summary>
    ''' Passed to the export only when a target process is given.
    ''' </summary>
    Public SAP2000DataBaseUnits As Integer
#End Region

#Region " Form Methods "

    ''' <summary>
    ''' UpdateDisplay needs the bridge, so it runs after InitilizeModl; ResetInput comes after the
    ''' fields are filled so that the loaded values start out unedited.
    ''' </summary>
    Private Sub fMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeForm()
        InitializeApplication()
        InitilizeModl()
        UpdateDisplay()
        ResetInput()
        m_Loading = False
    End Sub

    ''' <summary>
    ''' Only the fourteen text boxes are marked numeric; the combo boxes are not.
    ''' </summary>
    Private Sub InitializeForm()
        txtL1.IsNumber = True
        txtLc.IsNumber = True
        txtL2.IsNumber = True
        txtDeckW.IsNumber = True
        txtDeckH.IsNumber = True
        txtNPiersL.IsNumber = True
        txtNPiersR.IsNumber = True
        txtH1.IsNumber = True
        txtHc.IsNumber = True
        txtH2.IsNumber = True
        txtNLanes.IsNumber = True
        txtLaneWidth.IsNumber = True
        txtPylonH.IsNumber = True
        txtFoundDepth.IsNumber = True
    End Sub


    ''' <summary>
    ''' Base units are set before the bridge is built in InitilizeModl.
    ''' </summary>
    Private Sub InitializeApplication()
        Dim inUnits As New cUnits
        inUnits.Length = cUnits.eLength.MM
        inUnits.Force = cUnits.eForce.N
        inUnits.Temperature = cUnits.eTemperature.C
        ZENLELIX.NAUtil.Common.xApp.InitializeApplication(inUnits)
    End Sub

    ''' <summary>
    ''' Builds the default template bridge and derives the first SAP model from it.
    ''' </summary>
    Private Sub InitilizeModl()
        m_Bridge = New cCableStayedBridgeTwoTowrs()
        m_Bridge.InitializeDefaultTemplate()
        m_SAPModel = m_Bridge.GetModelForSAP()
    End Sub

    ''' <summary>
    ''' Opens the parametric view modally; no bridge data is passed to it or read back from it.
    ''' </summary>
    Private Sub cmdParamDef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParamDef.Click
        Dim inFrom As New fParametricView
        inFrom.ShowDialog()
    End Sub

    ''' <summary>
    ''' Edits are pushed into the bridge first so the model view sees current values; the view gets
    ''' the live bridge, not a copy, and the edit flags are cleared once it closes.
    ''' </summary>
    Private Sub cmdModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModel.Click
        UpdateObjectFlagsFromEditedFields()
        Dim inForm As New fModelView
        inForm.Bridge = m_Bridge
        inForm.SAPModel = m_SAPModel
        inForm.ShowDialog()
        ResetInput()
    End Sub

    ''' <summary>
    ''' The dialog works on a clone, so Cancel leaves m_Bridge untouched; on OK the clone becomes
    ''' the bridge, the SAP model is rebuilt, flags are cleared and the deck fields are refreshed.
    ''' </summary>
    Private Sub cmdComponents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdComponents.Click
        UpdateObjectFlagsFromEditedFields()
        Dim BridgeForm As New fComponentDetails
        BridgeForm.BridgeModel = m_Bridge.Clone
        BridgeForm.ShowDialog()
        If BridgeForm.DialogResult = Windows.Forms.DialogResult.OK Then
            m_Bridge = BridgeForm.BridgeModel
            m_SAPModel = m_Bridge.GetModelForSAP()
            ResetInput()
            UpdateFormFromObject()
            RefreshView()
        End If
        ' Disposed only after BridgeModel has been read back.
        BridgeForm.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the flags of all fourteen text boxes and nine combo boxes, so the next
    ''' UpdateObjectFlagsFromEditedFields sees only changes made after this call.
    ''' </summary>
    Private Sub ResetInput()
        txtL1.Edited = False
        txtLc.Edited = False
        txtL2.Edited = False
        txtDeckW.Edited = False
        txtDeckH.Edited = False
        txtNPiersL.Edited = False
        txtNPiersR.Edited = False
        txtH1.Edited = False
        txtHc.Edited = False
        txtH2.Edited = False
        txtNLanes.Edited = False
        txtLaneWidth.Edited = False
        txtPylonH.Edited = False
        txtFoundDepth.Edited = False
        cboDeckType.Edited = False
        cboCablePattern.Edited = False
        cboMainCable.Edited = False
        cboEndCable.Edited = False
        cboPylonType.Edited = False
        cboPylonFoundationType.Edited = False
        cboPierType.Edited = False
        cboPierFootingType.Edited = False
        cboPylonFootingType.Edited = False
    End Sub

    ''' <summary>
    ''' Only deck width and depth are copied back from the bridge's Deck after component edits.
    ''' </summary>
    Private Sub UpdateFormFromObject()
        txtDeckW.Text = m_Bridge.Deck.Width
        txtDeckH.Text = m_Bridge.Deck.Depth
    End Sub

    ''' <summary>
    ''' Does nothing when no field is edited; otherwise it sets each update flag from the fields
    ''' that feed that part and writes every value through UpdateObject. For example, editing only
    ''' txtNPiersR makes UpdateObjectPierEnd and UpdateObjectPier True while UpdateObjectPierStart,
    ''' UpdateObjectSpans and UpdateObjectHeights stay False.
    ''' </summary>
    Private Sub UpdateObjectFlagsFromEditedFields()
        If txtL1.Edited Or txtL2.Edited Or txtLc.Edited Or _
           txtDeckW.Edited Or txtDeckH.Edited Or txtNPiersL.Edited Or txtNPiersR.Edited Or _
           txtH1.Edited Or txtHc.Edited Or txtH2.Edited Or txtNLanes.Edited Or txtLaneWidth.Edited Or _
           txtPylonH.Edited Or txtFoundDepth.Edited Or cboDeckType.Edited Or cboCablePattern.Edited Or _
           cboMainCable.Edited Or cboEndCable.Edited Or cboPylonType.Edited Or cboPylonFoundationType.Edited Or _
           cboPierType.Edited Or cboPierFootingType.Edited Or cboPylonFootingType.Edited Then


            ' An edit to any span also raises the deck, deck type, pier, pylon, cable pattern and
            ' foundation flags below.
            m_Bridge.UpdateObjectSpans = txtL1.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited
            m_Bridge.UpdateObjectHeights = txtH1.Edited Or txtHc.Edited Or txtH2.Edited
            m_Bridge.UpdateObjectDeck = txtDeckW.Edited Or txtDeckH.Edited Or cboDeckType.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited
            m_Bridge.UpdateObjectDeckType = cboDeckType.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited
            m_Bridge.UpdateObjectPier = cboPierType.Edited Or cboPierFootingType.Edited Or txtNPiersL.Edited Or txtNPiersR.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited Or txtH1.Enabled Or txtH2.Enabled
            m_Bridge.UpdateObjectPierStart = txtNPiersL.Edited
            m_Bridge.UpdateObjectPierEnd = txtNPiersR.Edited
            m_Bridge.UpdateObjectPylon = txtPylonH.Edited Or cboPylonType.Edited Or cboPylonFoundationType.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited
            m_Bridge.UpdateObjectCablePatternType = cboCablePattern.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited Or txtPylonH.Enabled ' to Enable setting H without locking Hc, H2
            m_Bridge.UpdateObjectCablePattern = cboCablePattern.Edited Or cboEndCable.Edited Or cboMainCable.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited Or txtPylonH.Enabled ' to Enable setting H without locking Hc, H2
            m_Bridge.UpdateObjectFoundation = cboPylonFoundationType.Edited Or txtFoundDepth.Edited Or cboPylonFootingType.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited
            UpdateObject()
        End If
    End Sub

    ''' <summary>
    ''' Every length label shows the current length unit text; values are then copied from the
    ''' bridge, combo lists are filled and the current selections are applied.
    ''' </summary>
    Public Sub UpdateDisplay()
        'This should really be done using a data dictionary, to abstract the form from the model.

        Dim UnitText As String = ZENLELIX.NAUtil.Common.xApp.UnitLabel(cDisplayUnit.eType.LengthL)

        'update Unit Lables
        lblL1.Text = UnitText
        lblLo.Text = UnitText
        lblL2.Text = UnitText

        lblH1.Text = UnitText
        lblHc.Text = UnitText
        lblH2.Text = UnitText

        lblDeckH.Text = UnitText
        lblDeckW.Text = UnitText
        lblLaneA.Text = UnitText

        lblPylonH.Text = UnitText
        lblFoundDepth.Text = UnitText

        'Update Data
        UpdateTextBoxDisplay(txtL1, m_Bridge.SpanL1, cDisplayUnit.eType.LengthL, lblL1)
        UpdateTextBoxDisplay(txtLc, m_Bridge.SpanLC, cDisplayUnit.eType.LengthL, lblLo)
        UpdateTextBoxDisplay(txtL2, m_Bridge.SpanL2, cDisplayUnit.eType.LengthL, lblL2)

        UpdateTextBoxDisplay(txtH1, m_Bridge.StartH1, cDisplayUnit.eType.LengthL, lblH1)
        UpdateTextBoxDisplay(txtHc, m_Bridge.MidHc, cDisplayUnit.eType.LengthL, lblHc)
        UpdateTextBoxDisplay(txtH2, m_Bridge.EndH2, cDisplayUnit.eType.LengthL, lblH2)

        UpdateTextBoxDisplay(txtDeckH, m_Bridge.DeckH, cDisplayUnit.eType.LengthL, lblDeckH)
        UpdateTextBoxDisplay(txtDeckW, m_Bridge.DeckW, cDisplayUnit.eType.LengthL, lblDeckW)

        ' Counts use eType.None and have no unit label.
        UpdateTextBoxDisplay(txtNLanes, m_Bridge.Nlanes, cDisplayUnit.eType.None, Nothing)
        UpdateTextBoxDisplay(txtLaneWidth, m_Bridge.LaneWidth, cDisplayUnit.eType.LengthL, lblLaneA)

        UpdateTextBoxDisplay(txtPylonH, m_Bridge.PylonHeight, cDisplayUnit.eType.LengthL, lblPylonH)
        UpdateTextBoxDisplay(txtFoundDepth, m_Bridge.FoundationDepth, cDisplayUnit.eType.LengthL, lblFoundDepth)

        UpdateTextBoxDisplay(txtNPiersL, m_Bridge.NPiersLeft, cDisplayUnit.eType.None, Nothing)
        UpdateTextBoxDisplay(txtNPiersR, m_Bridge.NPiersRight, cDisplayUnit.eType.None, Nothing)

        Dim temp() As String

        ' The selected index is used as the enum value in UpdateComponentSelectionDisplay and
        ' UpdateObject, so the position of each description must match its enum value.
        temp = xApp.GetEnumDescriptionArray(GetType(StayCablePatternTypes))
        cboCablePattern.Items.AddRange(temp)

        temp = xApp.GetEnumDescriptionArray(GetType(BridgePylonTypes))
        cboPylonType.Items.AddRange(temp)

        temp = xApp.GetEnumDescriptionArray(GetType(BridgeDeckXSTypes))
        cboDeckType.Items.AddRange(temp)

        temp = xApp.GetEnumDescriptionArray(GetType(FoundationTypes))
        cboPylonFoundationType.Items.AddRange(temp)

        ' One description list feeds both the end and main cable plane combo boxes; the footing
        ' list below is shared the same way.
        temp = xApp.GetEnumDescriptionArray(GetType(StayCablePlanes))
        cboEndCable.Items.AddRange(temp)
        cboMainCable.Items.AddRange(temp)

        temp = xApp.GetEnumDescriptionArray(GetType(BridgePierType))
        cboPierType.Items.AddRange(temp)

        temp = xApp.GetEnumDescriptionArray(GetType(FootingTypes))
        cboPierFootingType.Items.AddRange(temp)
        cboPylonFootingType.Items.AddRange(temp)


        ' Runs after the lists are filled, since setting SelectedIndex on an empty combo box
        ' throws.
        UpdateComponentSelectionDisplay()
        ' Foundation depth can be edited only when the foundation type index is neither 0 nor 1,
        ' the same rule the SelectedIndexChanged handler applies.
        txtFoundDepth.Enabled = Not (cboPylonFoundationType.SelectedIndex = 0 Or cboPylonFoundationType.SelectedIndex = 1)
    End Sub

    ''' <summary>
    ''' Each enum-valued bridge property is used directly as a combo index.
    ''' </summary>
    Private Sub UpdateComponentSelectionDisplay()
        cboCablePattern.SelectedIndex = m_Bridge.CablePattern
        cboEndCable.SelectedIndex = m_Bridge.EndNPlanes
        cboMainCable.SelectedIndex = m_Bridge.MainNPlanes
        cboDeckType.SelectedIndex = m_Bridge.DeckXSType
        cboPylonType.SelectedIndex = m_Bridge.PylonType
        cboPylonFoundationType.SelectedIndex = m_Bridge.FoundationType
        cboPierType.SelectedIndex = m_Bridge.PierType
        cboPierFootingType.SelectedIndex = m_Bridge.PierFootingType
        cboPylonFootingType.SelectedIndex = m_Bridge.PylonFootingType
    End Sub

    ''' <summary>
    ''' Writes every field back whether or not it was edited and then calls UpdateMainObject, which
    ''' relies on the update flags set beforehand. Passing a property ByRef copies the value out and
    ''' back in, so the property setter receives the parsed value.
    ''' </summary>
    Public Sub UpdateObject()
        UpdateValueFromTextBox(txtL1, m_Bridge.SpanL1, cDisplayUnit.eType.LengthL)
        UpdateValueFromTextBox(txtLc, m_Bridge.SpanLC, cDisplayUnit.eType.LengthL)
        UpdateValueFromTextBox(txtL2, m_Bridge.SpanL2, cDisplayUnit.eType.LengthL)

        UpdateValueFromTextBox(txtH1, m_Bridge.StartH1, cDisplayUnit.eType.LengthL)
        UpdateValueFromTextBox(txtHc, m_Bridge.MidHc, cDisplayUnit.eType.LengthL)
        UpdateValueFromTextBox(txtH2, m_Bridge.EndH2, cDisplayUnit.eType.LengthL)


        UpdateValueFromTextBox(txtDeckH, m_Bridge.DeckH, cDisplayUnit.eType.LengthL)
        UpdateValueFromTextBox(txtDeckW, m_Bridge.DeckW, cDisplayUnit.eType.LengthL)

        UpdateValueFromTextBox(txtNLanes, m_Bridge.Nlanes, cDisplayUnit.eType.None)
        UpdateValueFromTextBox(txtLaneWidth, m_Bridge.LaneWidth, cDisplayUnit.eType.LengthL)

        UpdateValueFromTextBox(txtPylonH, m_Bridge.PylonHeight, cDisplayUnit.eType.LengthL)
        UpdateValueFromTextBox(txtFoundDepth, m_Bridge.FoundationDepth, cDisplayUnit.eType.LengthL)

        UpdateValueFromTextBox(txtNPiersL, m_Bridge.NPiersLeft, cDisplayUnit.eType.None)
        UpdateValueFromTextBox(txtNPiersR, m_Bridge.NPiersRight, cDisplayUnit.eType.None)

        ' SelectedIndex is -1 when nothing is selected, and that value would be stored as is.
        m_Bridge.CablePattern = cboCablePattern.SelectedIndex
        m_Bridge.EndNPlanes = cboEndCable.SelectedIndex
        m_Bridge.MainNPlanes = cboMainCable.SelectedIndex

        m_Bridge.DeckXSType = cboDeckType.SelectedIndex
        m_Bridge.PylonType = cboPylonType.SelectedIndex
        m_Bridge.FoundationType = cboPylonFoundationType.SelectedIndex
        m_Bridge.PierType = cboPierType.SelectedIndex
        m_Bridge.PierFootingType = cboPierFootingType.SelectedIndex
        m_Bridge.PylonFootingType = cboPylonFootingType.SelectedIndex
        m_Bridge.UpdateMainObject()
    End Sub

    ''' <summary>
    ''' The text is the value's plain ToString output with no unit conversion.
    ''' </summary>
    Private Sub UpdateTextBoxDisplay(ByRef inTxtBox As TextBox, ByVal inVar As Double, ByVal inUnits As cDisplayUnit.eType, ByVal inLbl As Label)
        inTxtBox.Text = inVar.ToString
    End Sub
    ''' <summary>
    ''' Picked instead of the TextBox overload when the control's declared type is ELLAZOTextBox.
    ''' </summary>
    Private Sub UpdateTextBoxDisplay(ByRef inTxtBox As ELLAZOTextBox, ByVal inVar As Double, ByVal inUnits As cDisplayUnit.eType, ByVal inLbl As Label)
        inTxtBox.Text = inVar.ToString
    End Sub
    ''' <summary>
    ''' CDbl follows the current culture and throws on text that is not a number, such as an empty
    ''' field.
    ''' </summary>
    Private Sub UpdateValueFromTextBox(ByVal inTxtBox As TextBox, ByRef inVar As Double, ByVal inUnits As cDisplayUnit.eType)
        inVar = CDbl(inTxtBox.Text)
    End Sub
    Private Sub UpdateValueFromTextBox(ByVal inTxtBox As ELLAZOTextBox, ByRef inVar As Double, ByVal inUnits As cDisplayUnit.eType)
        inVar = CDbl(inTxtBox.Text)
    End Sub

    ''' <summary>
    ''' CInt rounds fractional text to the nearest even integer: "2.5" becomes 2 and "3.5" becomes
    ''' 4.
    ''' </summary>
    Private Sub UpdateValueFromTextBox(ByVal inTxtBox As TextBox, ByRef inVar As Integer, ByVal inUnits As cDisplayUnit.eType)
        inVar = CInt(inTxtBox.Text)
    End Sub
    Private Sub UpdateValueFromTextBox(ByVal inTxtBox As ELLAZOTextBox, ByRef inVar As Integer, ByVal inUnits As cDisplayUnit.eType)
        inVar = CInt(inTxtBox.Text)
    End Sub

    Public Sub RefreshView()

    End Sub

    ''' <summary>
    ''' Closes without exporting; bridge changes stay only in this form instance.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' The exported model is built fresh from m_Bridge, not taken from m_SAPModel. With both
    ''' process fields set it goes to that process with the stored database units; otherwise the
    ''' overload without a target is used.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim SModel As cModelForSAP = Me.GetModelForSAP
        If ProcessID <> "" AndAlso ProcessProgramName <> "" Then
            xSap2000Handler.ExportToSAPModel(SModel, ProcessProgramName, CInt(ProcessID), Me.SAP2000DataBaseUnits, False)
        Else
            xSap2000Handler.ExportToSAPModel(SModel, False)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mesh choices are fixed: pylons and piles as frames, deck as frames plus shells, footings as
    ''' shells and soil as line springs. The same options are passed to each of the five bridge
    ''' queries.
    ''' </summary>
    Public Function GetModelForSAP() As cModelForSAP
        GetModelForSAP = New cModelForSAP

        Dim MeshOptions As sSAPMeshOptions = Nothing
        MeshOptions.Pylons = MeshForPylons.Frame
        MeshOptions.Deck = MeshForDeck.FrameAndShell
        MeshOptions.Footings = MeshForFooting.Shell
        MeshOptions.Piles = MeshForPiles.Frame
        MeshOptions.Soil = MeshForSoil.LineSpring

        GetModelForSAP.Frames = m_Bridge.GetFrameObjectsForSAP(MeshOptions)
        GetModelForSAP.Shells = m_Bridge.GetShellObjectsForSAP(MeshOptions)
        GetModelForSAP.Restraints = m_Bridge.GetRestraintsForSAP(MeshOptions)
        GetModelForSAP.Cables = m_Bridge.GetCableObjectsForSAP(MeshOptions)
        GetModelForSAP.Grids = m_Bridge.GetGridsForSAP(MeshOptions)
        Return GetModelForSAP
    End Function

    ''' <summary>
    ''' Handles the eleven decimal fields. Text that fails to parse becomes 0 (TryParse leaves 0 on
    ''' failure), so "abc" in the L1 field is sent as 0 to validation for SpanL1, and whatever value
    ''' comes back replaces the text.
    ''' </summary>
    Private Sub TextDouble_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtL1.Leave, txtLc.Leave, txtL2.Leave, txtDeckW.Leave, txtDeckH.Leave, txtH1.Leave, txtHc.Leave, txtH2.Leave, txtLaneWidth.Leave, txtPylonH.Leave, txtFoundDepth.Leave
        Dim Temp As TextBox = TryCast(sender, TextBox)
        Dim inDouble As Double
        Double.TryParse(Temp.Text, inDouble)
        Temp.Text = inDouble
        ' Fields are matched by control name, and the quoted property names must match the names
        ' the sub-property object validates.
        Select Case Temp.Name
            Case txtL1.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("SpanL1", CDbl(Temp.Text))
            Case txtLc.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("SpanLC", CDbl(Temp.Text))
            Case txtL2.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("SpanL2", CDbl(Temp.Text))

            Case txtH1.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("StartH1", CDbl(Temp.Text))
            Case txtHc.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("MidHc", CDbl(Temp.Text))
            Case txtH2.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("EndH2", CDbl(Temp.Text))

            Case txtDeckW.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("DeckW", CDbl(Temp.Text))
            Case txtDeckH.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("DeckH", CDbl(Temp.Text))

            Case txtLaneWidth.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("LaneWidth", CDbl(Temp.Text))
            Case txtPylonH.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("PylonHeight", CDbl(Temp.Text))
            Case txtFoundDepth.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("FoundationDepth", CDbl(Temp.Text))
        End Select
    End Sub

    ''' <summary>
    ''' Handles the three count fields. Integer.TryParse rejects decimals, so "3.7" becomes 0 before
    ''' validation; the validated value is then written back as text.
    ''' </summary>
    Private Sub TextInteger_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNLanes.Leave, txtNPiersL.Leave, txtNPiersR.Leave
        Dim Temp As TextBox = TryCast(sender, TextBox)
        Dim inDouble As Integer
        Integer.TryParse(Temp.Text, inDouble)
        Temp.Text = inDouble

        Select Case Temp.Name
            Case txtNLanes.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("Nlanes", CInt(Temp.Text))
            Case txtNPiersL.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("NPiersLeft", CInt(Temp.Text))
            Case txtNPiersR.Name
                Temp.Text = m_Bridge.SubPropertyObjects(0).GetValidatedDoubleValue("NPiersRight", CInt(Temp.Text))
        End Select
    End Sub


    ''' <summary>
    ''' Choosing frac switches the selection to Box; the event fires again, but Box does not match
    ''' frac, so the second pass changes nothing.
    ''' </summary>
    Private Sub cboDeckType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDeckType.SelectedIndexChanged
        If cboDeckType.SelectedIndex = BridgeDeckXSTypes.frac Then
            xApp.ShowMessage("")
            cboDeckType.SelectedIndex = BridgeDeckXSTypes.Box
        End If
    End Sub

    ''' <summary>
    ''' Keeps the depth field's enabled state in step with the foundation type whenever the
    ''' selection changes.
    ''' </summary>
    Private Sub cboPylonFoundationType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPylonFoundationType.SelectedIndexChanged
        txtFoundDepth.Enabled = Not (cboPylonFoundationType.SelectedIndex = 0 Or cboPylonFoundationType.SelectedIndex = 1)
    End Sub
#End Region


End Class
