' Edits a two-tower cable-stayed bridge template. On load it builds a default bridge object and
' shows its spans, heights, deck, pylon, pier and foundation settings in text boxes and combo
' boxes. Each input control carries an Edited flag. Before a sub-dialog opens or an export runs,
' UpdateObjectFlagsFromEditedFields turns those flags into the bridge's UpdateObject* flags and
' copies every field into the bridge, and ResetInput clears the flags afterwards. Leave handlers
' pass typed numbers through the bridge's own validation, and selection handlers keep pylon type,
' cable planes and cable pattern consistent. OK exports the bridge's SAP2000 model either to a
' named process or through the handler's default call.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.CSSAP2000

Public Class fCableStayedMain2Towers
    ''' <summary>
    ''' The working bridge that every field is read from and written to; the component dialog
    ''' replaces it with its edited clone when that dialog returns OK.
    ''' </summary>
    Private m_Bridge As cCableStayedBridgeTwoTowrs
    ''' <summary>
    ''' SAP2000 model built from m_Bridge, set in InitializeModel and rebuilt after an accepted
    ''' component edit; it is handed to the model view dialog.
    ''' </summary>
    Private m_SAPModel As cSapModel
    ''' <summary>
    ''' True until fMain_Load has run all its initialisation steps.
    ''' </summary>
    Private m_Loading As Boolean = True

#Region "Class Variables"
#Region "Unit Properties"
    Private m_ForceUnit As cUnits.eForce
    Private m_LengthUnit As cUnits.eLength
    Private m_TempratureUnit As cUnits.eTemperature

    ''' <summary>
    ''' The unit properties are read only by InitializeApplication during load, so a caller must set
    ''' them before the form is shown for them to take effect.
    ''' </summary>
    Public Property ForceUnit() As cUnits.eForce
        Get
            ForceUnit = m_ForceUnit
        End Get
        Set(ByVal value As cUnits.eForce)
            m_ForceUnit = value
        End Set
    End Property

    Public Property LengthUnit() As cUnits.eLength
        Get
            LengthUnit = m_LengthUnit
        End Get
        Set(ByVal value As cUnits.eLength)
            m_LengthUnit = value
        End Set
    End Property

    Public Property TempratureUnit() As cUnits.eTemperature
        Get
            TempratureUnit = m_TempratureUnit
        End Get
        Set(ByVal value As cUnits.eTemperature)
            m_TempratureUnit = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Set by the caller before OK. When both ProcessProgramName and ProcessID are non-empty, the
    ''' export targets that process, and ProcessID must then parse as an integer.
    ''' </summary>
    Public ProcessProgramName As String
    Public ProcessID As String
    Public SAP2000DataBaseUnits As Integer

#End Region

    ''' <summary>
    ''' Order matters: units go to xApp before the bridge is created, the bridge must exist before
    ''' UpdateDisplay reads it, and ResetInput comes last so that Edited flags raised by selection
    ''' events during display setup are cleared.
    ''' </summary>
    Private Sub fMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Initialize form.
        InitializeForm()
        'Initialize application.
        InitializeApplication()
        'Initialize cObjectModel object.
        InitializeModel()
        'Update form display.
        UpdateDisplay()
        'Reset flags of user edited fields.
        ResetInput()
        'Finished Form Initilization
        m_Loading = False
    End Sub

    ''' <summary> Gets a cUnits.eUnitsLength that corresponds to the current ZenleLixBridge unit selection.
    ''' This assumes that the current External API Document is a BridgeModel</summary>
    ''' <param name="SAP2000PresentUnit"></param>
    Private Function GetLengthUnit(ByVal SAP2000PresentUnit As Integer) As cUnits.eLength
        Dim pLengthUnit As cUnits.eLength
        ' Maps a SAP2000 unit code to a length unit and, as a side effect, sets xApp.ApproxLFactor
        ' for that length family. For example, kN_m_C, kgf_m_C, N_m_C and Ton_m_C all give Meter
        ' with a factor of 0.025.
        Select Case SAP2000PresentUnit
            Case SAP2000v20.eUnits.lb_in_F, SAP2000v20.eUnits.kip_in_F
                pLengthUnit = cUnits.eLength.Inch
                xApp.ApproxLFactor = 1
            Case SAP2000v20.eUnits.lb_ft_F, SAP2000v20.eUnits.kip_ft_F
                pLengthUnit = cUnits.eLength.Feet
                xApp.ApproxLFactor = 0.1
            Case SAP2000v20.eUnits.kN_mm_C, SAP2000v20.eUnits.kgf_mm_C, SAP2000v20.eUnits.N_mm_C, SAP2000v20.eUnits.Ton_mm_C
                pLengthUnit = cUnits.eLength.Millimeter
                xApp.ApproxLFactor = 25
            Case SAP2000v20.eUnits.kN_m_C, SAP2000v20.eUnits.kgf_m_C, SAP2000v20.eUnits.N_m_C, SAP2000v20.eUnits.Ton_m_C
                pLengthUnit = cUnits.eLength.Meter
                xApp.ApproxLFactor = 0.025
            Case SAP2000v20.eUnits.kN_cm_C, SAP2000v20.eUnits.kgf_cm_C, SAP2000v20.eUnits.N_cm_C, SAP2000v20.eUnits.Ton_cm_C
                pLengthUnit = cUnits.eLength.Centimeter
                xApp.ApproxLFactor = 2
            ' Any code not listed falls back to Inch with a factor of 1, the same result as the
            ' inch codes.
            Case Else
                xApp.ApproxLFactor = 1
                pLengthUnit = cUnits.eLength.Inch
        End Select

        Return pLengthUnit
    End Function

    ''' <summary> Gets a cUnits.eUnitsForce that corresponds to the current ZenleLixBridge unit selection.
    ''' This assumes that the current External API Document is a BridgeModel</summary>
    ''' <param name="SAP2000PresentUnit"></param>
    Private Function GetForceUnit(ByVal SAP2000PresentUnit As Integer) As cUnits.eForce
        Dim pForceUnit As cUnits.eForce
        ' Codes 1 and 2 give Pounds, codes 3 and 4 give Kips. Example: code 6
        ' gives kilonewtons, metres and Celsius across the three functions.
        Select Case SAP2000PresentUnit
            Case SAP2000v20.eUnits.lb_in_F, SAP2000v20.eUnits.lb_ft_F
                pForceUnit = cUnits.eForce.Pounds
            Case SAP2000v20.eUnits.kip_in_F, SAP2000v20.eUnits.kip_ft_F
                pForceUnit = cUnits.eForce.Kips
            Case SAP2000v20.eUnits.kN_mm_C, SAP2000v20.eUnits.kN_m_C, SAP2000v20.eUnits.kN_cm_C
                pForceUnit = cUnits.eForce.Kilonewtons
            Case SAP2000v20.eUnits.kgf_mm_C, SAP2000v20.eUnits.kgf_m_C, SAP2000v20.eUnits.kgf_cm_C
                pForceUnit = cUnits.eForce.Kilograms
            Case SAP2000v20.eUnits.N_mm_C, SAP2000v20.eUnits.N_m_C, SAP2000v20.eUnits.N_cm_C
                pForceUnit = cUnits.eForce.Newtons
            Case SAP2000v20.eUnits.Ton_mm_C, SAP2000v20.eUnits.Ton_m_C, SAP2000v20.eUnits.Ton_cm_C
                pForceUnit = cUnits.eForce.Tons
            ' An unrecognised code gives Pounds, which matches the Inch fallback in GetLengthUnit.
            Case Else
                pForceUnit = cUnits.eForce.Pounds
        End Select

        Return pForceUnit
    End Function

    ''' <summary>Gets a cUnits.eUnitsTemprature that corresponds to the current ZenleLixBridge unit selection.
    ''' This assumes that the current External API Document is a BridgeModel</summary>
    ''' <param name="SAP2000PresentUnit"></param>
    Private Function GetTempratureUnit(ByVal SAP2000PresentUnit As Integer) As cUnits.eTemperature
        Dim pTempratureUnit As cUnits.eTemperature
        ' Only the four pound and kip codes give Fahrenheit. Every other value, including an
        ' unrecognised code, gives Celsius.
        Select Case SAP2000PresentUnit
            Case SAP2000v20.eUnits.lb_in_F, SAP2000v20.eUnits.lb_ft_F, SAP2000v20.eUnits.kip_in_F, SAP2000v20.eUnits.kip_ft_F 'Fahrenheit
                pTempratureUnit = cUnits.eTemperature.Fahrenheit
            Case Else 'SI Celsius
                pTempratureUnit = cUnits.eTemperature.Celsius
        End Select

        Return pTempratureUnit
    End Function

    ''' <summary>
    ''' Marks the numeric entry boxes with IsNumber on the ELLAZOTextBox control; the Leave handlers
    ''' below then normalise what was typed.
    ''' </summary>
    Private Sub InitializeForm()
        'Assign IsNumber properties of ELLAZOTextBox
        txtL1.IsNumber = True
        txtLc.IsNumber = True
        txtL2.IsNumber = True
        txtDeckw.IsNumber = True
        txtDeckH.IsNumber = True
        txtDeckZ.IsNumber = True
        txtNPiersL.IsNumber = True
        txtNPiersR.IsNumber = True
        txtH1.IsNumber = True
        txtHc.IsNumber = True
        txtH2.IsNumber = True
        txtPylonH.IsNumber = True
        txtFoundDepth.IsNumber = True
    End Sub

    ''' <summary>
    ''' Wraps the form's three unit properties in a new cUnits and passes it to the shared xApp,
    ''' which later supplies the unit label text used in UpdateDisplay.
    ''' </summary>
    Private Sub InitializeApplication()
        ' Assign action unit for the class of ZENLELIX.NAUtil.Common.xApp.
        ZENLELIX.NAUtil.Common.xApp.InitializeApplication(New cUnits With {.Length = Me.LengthUnit, .Force = Me.ForceUnit, .Temperature = Me.TempratureUnit})
    End Sub

    ''' <summary>
    ''' Creates the bridge, fills it with the default template, updates its test models and then
    ''' builds the SAP model. The SAP model is built last so it reflects the template.
    ''' </summary>
    Private Sub InitializeModel()
        'Initialize a new object.
        m_Bridge = New cCableStayedBridgeTwoTowrs
        'Initialize deault template model.
        m_Bridge.InitializeDefaultTemplate()
        'Update direct static test models for current model.
        m_Bridge.UpdateTestModels()
        'Initialize sap model for the bridge model.
        m_SAPModel = m_Bridge.GetModelForSAP
    End Sub

    ''' <summary>
    ''' Opens the parametric view for the cable pattern currently chosen in the combo. The combo
    ''' index is cast straight to StayCablePatternTypes, so the combo order must match the enum
    ''' values.
    ''' </summary>
    Private Sub cmdParamDef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdParamDef.Click
        'Initialize a form of (fParametricView).
        Dim fParamDefn As New fParametricView
        'Add cable pattern selection to form.
        fParamDefn.CableLayout = CType(cboCablePattern.SelectedIndex, StayCablePatternTypes)
        fParamDefn.ShowDialog()
        fParamDefn.Dispose()
    End Sub

    ''' <summary>
    ''' Pushes pending edits into the bridge first so the model view sees current values. Clearing
    ''' the flags afterwards keeps the same edits from being applied again on the next button press.
    ''' </summary>
    Private Sub cmdModel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModel.Click
        Me.UpdateObjectFlagsFromEditedFields()
        'Initialize a form of (fModelView).
        Dim fModelView As New fModelView
        fModelView.Bridge = Me.m_Bridge
        fModelView.SAPModel = Me.m_SAPModel
        'Show ModelView form as a dialog.
        fModelView.ShowDialog()
        fModelView.Dispose()
        Me.ResetInput()
    End Sub

    ''' <summary>
    ''' Works on a clone of the bridge, so nothing the dialog changes reaches m_Bridge unless the
    ''' dialog returns OK.
    ''' </summary>
    Private Sub cmdComponents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdComponents.Click
        'Update object with recorded status.
        Me.UpdateObjectFlagsFromEditedFields()
        'Initialize a form of (fComponentDetails).
        Dim fComponentDetails As New fComponentDetails
        ' Before the dialog is shown, the clone's deck pier list and the foundations of its piers
        ' and pylons are re-linked to the clone's own footing lists.
        fComponentDetails.BridgeModel = DirectCast(Me.m_Bridge.Clone, cCableStayedBridgeTwoTowrs)
        'Add piers and pylon information for (fComponentDetails).
        Dim newBridge As cCableStayedBridgeTwoTowrs
        ' DirectCast copies nothing, so newBridge is the same clone the dialog holds, and the
        ' re-linking below changes the dialog's model.
        newBridge = DirectCast(fComponentDetails.BridgeModel, cCableStayedBridgeTwoTowrs)
        ' kount indexes PierFtngsStart in order. A footing and a pile each take one slot. Example:
        ' pier 0 with footing and pile uses slots 0 and 1, and pier 1 with only a footing uses
        ' slot 2.
        Dim kount As Integer = 0
        ' The deck's pier list is rebuilt from scratch: start piers first, then end piers.
        newBridge.Deck.Pier.Clear()
        For k As Integer = 0 To newBridge.PiersStart.Count - 1
            Dim newPier As cBridgePier
            newPier = newBridge.PiersStart.Item(k)
            newBridge.Deck.Pier.Add(newPier)
            ' Only cFooting and cFootingFixed footings are replaced, and both branches take the
            ' same list item. A footing of any other type keeps its object but still advances
            ' kount.
            If newPier.Footing IsNot Nothing Then
                If newPier.Footing.GetType Is GetType(cFooting) Then
                    newPier.Footing = newBridge.PierFtngsStart.Item(kount)
                ElseIf newPier.Footing.GetType Is GetType(cFootingFixed) Then
                    newPier.Footing = newBridge.PierFtngsStart.Item(kount)
                End If
                kount = kount + 1
            End If
            If newPier.Pile IsNot Nothing Then
                newPier.Pile = newBridge.PierFtngsStart.Item(kount)
                kount = kount + 1
            End If
        Next k
        ' The end piers index their own list, PierFtngsEnd, so the counter starts again at zero.
        kount = 0
        For i As Integer = 0 To newBridge.PiersEnd.Count - 1
            Dim newPier As cBridgePier
            newPier = newBridge.PiersEnd.Item(i)
            newBridge.Deck.Pier.Add(newPier)
            If newPier.Footing IsNot Nothing Then
                If newPier.Footing.GetType Is GetType(cFooting) Then
                    newPier.Footing = newBridge.PierFtngsEnd.Item(kount)
                ElseIf newPier.Footing.GetType Is GetType(cFootingFixed) Then
                    newPier.Footing = newBridge.PierFtngsEnd.Item(kount)
                End If
                kount = kount + 1
            End If
            If newPier.Pile IsNot Nothing Then
                newPier.Pile = newBridge.PierFtngsEnd.Item(kount)
                kount = kount + 1
            End If
        Next i
        ' Only H-frame and A-frame pylons are re-linked. Each takes foundation items 0 and 1 from
        ' its tower's footing list, so each of those lists needs at least two entries. Other pylon
        ' types are left as they are.
        Select Case newBridge.PylonType
            Case BridgePylonTypes.HFrame
                Dim newPylon1 As cPylonHFrame = DirectCast(newBridge.Pylon1, cPylonHFrame)
                newPylon1.Foundation(0) = newBridge.PylonFtngs1.Item(0)
                newPylon1.Foundation(1) = newBridge.PylonFtngs1.Item(1)
                Dim newPylon2 As cPylonHFrame = DirectCast(newBridge.Pylon2, cPylonHFrame)
                newPylon2.Foundation(0) = newBridge.PylonFtngs2.Item(0)
                newPylon2.Foundation(1) = newBridge.PylonFtngs2.Item(1)
            Case BridgePylonTypes.AFrame
                Dim newPylon1 As cPylonAFrame = DirectCast(newBridge.Pylon1, cPylonAFrame)
                newPylon1.Foundation(0) = newBridge.PylonFtngs1.Item(0)
                newPylon1.Foundation(1) = newBridge.PylonFtngs1.Item(1)
                Dim newPylon2 As cPylonAFrame = DirectCast(newBridge.Pylon2, cPylonAFrame)
                newPylon2.Foundation(0) = newBridge.PylonFtngs2.Item(0)
                newPylon2.Foundation(1) = newBridge.PylonFtngs2.Item(1)
        End Select
        'Show form as modal.
        fComponentDetails.ShowDialog()
        ' On OK the clone becomes the working bridge and the SAP model is rebuilt from it. Any
        ' other result discards the clone with the dialog.
        If fComponentDetails.DialogResult = Windows.Forms.DialogResult.OK Then
            m_Bridge = DirectCast(fComponentDetails.BridgeModel, cCableStayedBridgeTwoTowrs)
            m_SAPModel = m_Bridge.GetModelForSAP()
            'Reset flags of input fields.
            ResetInput()
            UpdateFormFromObject()
            RefreshView()
        End If
        'Dispose component details form.
        fComponentDetails.Dispose()
    End Sub

#Region "Update methods"
    ''' <summary>
    ''' Clears every Edited flag so that the next UpdateObjectFlagsFromEditedFields treats the
    ''' current display as already applied.
    ''' </summary>
    Private Sub ResetInput()
        'Set edited flags for input fields to "False".
        Me.txtL1.Edited = False
        Me.txtLc.Edited = False
        Me.txtL2.Edited = False
        Me.txtDeckW.Edited = False
        Me.txtDeckH.Edited = False
        Me.txtNPiersL.Edited = False
        Me.txtNPiersR.Edited = False
        Me.txtH1.Edited = False
        Me.txtHc.Edited = False
        Me.txtH2.Edited = False
        Me.txtPylonH.Edited = False
        Me.txtFoundDepth.Edited = False
        Me.cboDeckType.Edited = False
        Me.cboCablePattern.Edited = False
        Me.cboMainCable.Edited = False
        Me.cboEndCable.Edited = False
        Me.cboPylonType.Edited = False
        Me.cboPierType.Edited = False
        Me.cboPierFootingType.Edited = False
        Me.cboPylonFootingType.Edited = False
    End Sub

    ''' <summary>Updates the form input fields with values from the object. Called as part of the
    ''' InitializeAndUpdate process.</summary>
    Private Sub UpdateFormFromObject()
        ' Refreshes only deck width and depth, read from the Deck sub-object; the other fields
        ' keep their current text.
        Me.txtDeckW.Text = CStr(m_Bridge.Deck.Width)
        Me.txtDeckH.Text = CStr(m_Bridge.Deck.Depth)
    End Sub

    ''' <summary>Updates flags that the current object needs to be updated before being used to
    ''' update the model geometry.</summary>
    Private Sub UpdateObjectFlagsFromEditedFields()
        'If any of the fields were edited, make sure the objects get the word
        If txtL1.Edited Or txtL2.Edited Or txtLc.Edited Or txtDeckW.Edited Or txtDeckH.Edited _
        Or txtNPiersL.Edited Or txtNPiersR.Edited Or txtH1.Edited Or txtHc.Edited Or txtH2.Edited _
        Or txtPylonH.Edited Or txtFoundDepth.Edited Or cboDeckType.Edited Or cboCablePattern.Edited _
        Or cboMainCable.Edited Or cboEndCable.Edited Or cboPylonType.Edited Or cboPierType.Edited _
        Or cboPierFootingType.Edited Or cboPylonFootingType.Edited Then

            'Reset the update object flags
            m_Bridge.UpdateObjectHeights = txtH1.Edited Or txtHc.Edited Or txtH2.Edited
            ' Each flag ORs the fields that affect that part of the model, and the span fields
            ' reach most of them. Example: editing only txtLc sets the deck, deck type, pier,
            ' pylon, both cable pattern and foundation flags, but not heights, pier start or pier
            ' end.
            m_Bridge.UpdateObjectDeck = txtDeckW.Edited Or txtDeckH.Edited Or cboDeckType.Edited Or txtLc.Edited _
                    Or txtL1.Edited Or txtL2.Edited Or txtHc.Edited
            m_Bridge.UpdateObjectDeckType = cboDeckType.Edited Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited
            m_Bridge.UpdateObjectPier = cboPierType.Edited Or cboPierFootingType.Edited _
                Or txtNPiersL.Edited Or txtNPiersR.Edited Or txtLc.Edited _
                Or txtL1.Edited Or txtL2.Edited Or txtH1.Edited Or txtH2.Edited

            ' Pier start and pier end track only their own pier-count boxes. Example: editing only
            ' txtNPiersL sets UpdateObjectPier and UpdateObjectPierStart and leaves every other
            ' flag False.
            m_Bridge.UpdateObjectPierStart = txtNPiersL.Edited
            m_Bridge.UpdateObjectPierEnd = txtNPiersR.Edited
            m_Bridge.UpdateObjectPylon = txtPylonH.Edited Or cboPylonType.Edited _
                Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited _
                Or txtHc.Edited Or txtDeckH.Edited
            m_Bridge.UpdateObjectCablePatternType = cboCablePattern.Edited Or txtLc.Edited _
                Or txtL1.Edited Or txtL2.Edited Or txtPylonH.Edited

            m_Bridge.UpdateObjectCablePattern = cboCablePattern.Edited Or cboEndCable.Edited Or cboMainCable.Edited _
                Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited Or txtPylonH.Edited Or txtHc.Edited

            m_Bridge.UpdateObjectFoundation = txtFoundDepth.Edited Or cboPylonFootingType.Edited _
                Or txtLc.Edited Or txtL1.Edited Or txtL2.Edited Or txtDeckW.Edited

            ' Runs only when some field was edited, and then copies every field, not just the
            ' edited ones. Unedited values are written back unchanged.
            Me.UpdateObject()

        End If
    End Sub
#End Region

#Region "UpdateDisplay, UpdateObject, ResetInput, OK"

    ''' <summary>Updates the form input fields with values from the object.</summary>
    Public Sub UpdateDisplay()
        'Update the unit labels.
        Dim LenLabel As String = ZENLELIX.NAUtil.Common.xApp.UnitLabel(cDisplayUnit.eType.Length)
        ' All length boxes share the single length label that xApp supplies for the current units.
        Me.lblL1.Text = LenLabel
        Me.lblLo.Text = LenLabel
        Me.lblL2.Text = LenLabel
        Me.lblH1.Text = LenLabel
        Me.lblHc.Text = LenLabel
        Me.lblH2.Text = LenLabel
        Me.lblDeckH.Text = LenLabel
        Me.lblDeckW.Text = LenLabel
        Me.lblPylonH.Text = LenLabel
        Me.lblFoundDepth.Text = LenLabel
        Me.lblDeckZ.Text = LenLabel

        'Update text boxes in the general data section.
        UpdateTextBoxDisplay(Me.txtL1, Me.m_Bridge.SpanL1, cDisplayUnit.eType.Length, Me.lblL1)
        ' Each value is shown with ToString in the current culture. The unit type and label
        ' arguments do not change the text.
        UpdateTextBoxDisplay(Me.txtLc, Me.m_Bridge.SpanLC, cDisplayUnit.eType.Length, Me.lblLo)
        UpdateTextBoxDisplay(Me.txtL2, Me.m_Bridge.SpanL2, cDisplayUnit.eType.Length, Me.lblL2)
        UpdateTextBoxDisplay(Me.txtH1, Me.m_Bridge.StartH1, cDisplayUnit.eType.Length, Me.lblH1)
        UpdateTextBoxDisplay(Me.txtHc, Me.m_Bridge.MidHc, cDisplayUnit.eType.Length, Me.lblHc)
        UpdateTextBoxDisplay(Me.txtH2, Me.m_Bridge.EndH2, cDisplayUnit.eType.Length, Me.lblH2)
        UpdateTextBoxDisplay(Me.txtDeckH, Me.m_Bridge.DeckH, cDisplayUnit.eType.Length, Me.lblDeckH)
        UpdateTextBoxDisplay(Me.txtDeckW, Me.m_Bridge.DeckW, cDisplayUnit.eType.Length, Me.lblDeckW)
        UpdateTextBoxDisplay(Me.txtDeckZ, Me.m_Bridge.DeckZ, cDisplayUnit.eType.Length, Me.lblDeckZ)
        UpdateTextBoxDisplay(Me.txtPylonH, Me.m_Bridge.PylonHeight, cDisplayUnit.eType.Length, Me.lblPylonH)
        UpdateTextBoxDisplay(Me.txtFoundDepth, Me.m_Bridge.FoundationDepth, cDisplayUnit.eType.Length, Me.lblFoundDepth)

        ' Pier counts go through the Double overload by widening, so they show as plain whole
        ' numbers.
        UpdateTextBoxDisplay(Me.txtNPiersL, Me.m_Bridge.NPiersLeft, cDisplayUnit.eType.Integer, Nothing)
        UpdateTextBoxDisplay(Me.txtNPiersR, Me.m_Bridge.NPiersRight, cDisplayUnit.eType.Integer, Nothing)

        'Add item list for combo boxes.
        Dim patternList() As String = xApp.GetEnumDescriptionArray(GetType(StayCablePatternTypes))
        ' The combo boxes get their items from the enum descriptions, in array order. Item
        ' positions double as enum values wherever SelectedIndex is cast to or from an enum.
        Me.cboCablePattern.Items.AddRange(patternList)
        Dim pylonTypeList() As String = xApp.GetEnumDescriptionArray(GetType(BridgePylonTypes))
        Me.cboPylonType.Items.AddRange(pylonTypeList)
        Dim deckTypeList() As String = xApp.GetEnumDescriptionArray(GetType(BridgeDeckXSTypes))
        Me.cboDeckType.Items.AddRange(deckTypeList)
        Dim nCablePlanes() As String = xApp.GetEnumDescriptionArray(GetType(StayCablePlanes))
        Me.cboEndCable.Items.AddRange(nCablePlanes)
        Me.cboMainCable.Items.AddRange(nCablePlanes)
        Dim pierTypeList() As String = xApp.GetEnumDescriptionArray(GetType(BridgePierType))
        Me.cboPierType.Items.AddRange(pierTypeList)
        Dim pierFootingtypeList() As String = xApp.GetEnumDescriptionArray(GetType(ePierFoundationTypes))
        Me.cboPierFootingType.Items.AddRange(pierFootingtypeList)
        Me.cboPylonFootingType.Items.AddRange(pierFootingtypeList)

        ' Selections are made only after the items exist; setting SelectedIndex before AddRange
        ' would be out of range.
        UpdateComponentSelectionDisplay()
    End Sub

    ''' <summary>Updates the components section of the display form.</summary>
    Private Sub UpdateComponentSelectionDisplay()
        'Update the comboboxes for the user options.
        cboCablePattern.SelectedIndex = CInt(m_Bridge.CablePattern)
        ' Setting these indexes fires the SelectedIndexChanged handlers. The cable pattern is set
        ' before the pylon type, so its validation runs with the message while no pylon type is
        ' selected yet, and the later pylon change validates silently.
        cboEndCable.SelectedIndex = CInt(m_Bridge.EndNPlanes)
        cboMainCable.SelectedIndex = CInt(m_Bridge.MainNPlanes)
        cboDeckType.SelectedIndex = CInt(m_Bridge.DeckXSType)
        cboPylonType.SelectedIndex = CInt(m_Bridge.PylonType)
        cboPierType.SelectedIndex = CInt(m_Bridge.PierType)
        cboPierFootingType.SelectedIndex = CInt(m_Bridge.PierFootingType)
        cboPylonFootingType.SelectedIndex = CInt(m_Bridge.PylonFootingType)

    End Sub

    ''' <summary>Updates objects from the display.</summary>
    Public Sub UpdateObject()
        ' The bridge properties are passed ByRef, so VB copies each value in and assigns the
        ' converted result back through the property setter after the call.
        UpdateValueFromTextBox(txtL1, m_Bridge.SpanL1, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtLc, m_Bridge.SpanLC, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtL2, m_Bridge.SpanL2, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtH1, m_Bridge.StartH1, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtHc, m_Bridge.MidHc, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtH2, m_Bridge.EndH2, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtDeckH, m_Bridge.DeckH, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtDeckW, m_Bridge.DeckW, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtDeckZ, m_Bridge.DeckZ, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtPylonH, m_Bridge.PylonHeight, cDisplayUnit.eType.Length)
        UpdateValueFromTextBox(txtFoundDepth, m_Bridge.FoundationDepth, cDisplayUnit.eType.Length)

        UpdateValueFromTextBox(txtNPiersL, m_Bridge.NPiersLeft, cDisplayUnit.eType.Integer)
        UpdateValueFromTextBox(txtNPiersR, m_Bridge.NPiersRight, cDisplayUnit.eType.Integer)

        ' Each combo index is cast to its enum without a range check. An index of -1 (no
        ' selection) would become -1 in the enum.
        m_Bridge.CablePattern = CType(cboCablePattern.SelectedIndex, StayCablePatternTypes)
        m_Bridge.EndNPlanes = CType(cboEndCable.SelectedIndex, StayCablePlanes)
        m_Bridge.MainNPlanes = CType(cboMainCable.SelectedIndex, StayCablePlanes)
        m_Bridge.DeckXSType = CType(cboDeckType.SelectedIndex, BridgeDeckXSTypes)
        m_Bridge.PylonType = CType(cboPylonType.SelectedIndex, BridgePylonTypes)
        m_Bridge.PierType = CType(cboPierType.SelectedIndex, BridgePierType)
        m_Bridge.PierFootingType = CType(cboPierFootingType.SelectedIndex, ePierFoundationTypes)
        m_Bridge.PylonFootingType = CType(cboPylonFootingType.SelectedIndex, ePylonFoundationTypes)

        ' Runs after every value and type has been copied, so the main object is rebuilt from a
        ' complete set of inputs and the UpdateObject* flags set just before.
        m_Bridge.UpdateMainObject()
    End Sub

    ''' <summary>Updates the units reported by the text box and units label.</summary>
    Private Sub UpdateTextBoxDisplay(ByRef inTxtBox As TextBox, ByVal inVar As Double, ByVal inUnits As cDisplayUnit.eType, ByVal inLbl As Label)
        inTxtBox.text = inVar.ToString
    End Sub
    Private Sub UpdateTextBoxDisplay(ByRef inTxtBox As ELLAZOTextBox, ByVal inVar As Double, ByVal inUnits As cDisplayUnit.eType, ByVal inLbl As Label)
        inTxtBox.text = inVar.ToString
    End Sub

    ''' <summary> Updates a variable based on the passed in units and current
    ''' conversion factor method for this model. </summary>
    ''' <remarks>ELLAZOTextBox</remarks>
    Private Sub UpdateValueFromTextBox(ByVal inTxtBox As TextBox, ByRef inVar As Double, ByVal inUnits As cDisplayUnit.eType)
        ' CDbl and CInt use the current culture and throw on text that is not a number. The Leave
        ' handlers normally leave a parsed number in each box.
        inVar = CDbl(inTxtBox.Text)
    End Sub
    Private Sub UpdateValueFromTextBox(ByVal inTxtBox As ELLAZOTextBox, ByRef inVar As Double, ByVal inUnits As cDisplayUnit.eType)
        inVar = CDbl(inTxtBox.Text)
    End Sub
    Private Sub UpdateValueFromTextBox(ByVal inTxtBox As TextBox, ByRef inVar As Integer, ByVal inUnits As cDisplayUnit.eType)
        inVar = CInt(inTxtBox.Text)
    End Sub
    Private Sub UpdateValueFromTextBox(ByVal inTxtBox As ELLAZOTextBox, ByRef inVar As Integer, ByVal inUnits As cDisplayUnit.eType)
        inVar = CInt(inTxtBox.Text)
    End Sub

#End Region

    Public Sub RefreshView()

    End Sub
    ''' <summary>
    ''' Closes with Cancel without copying the fields into the bridge. Earlier dialogs may already
    ''' have changed it.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Applies pending edits, builds a fresh SAP model from the bridge, and exports it. The
    ''' process-specific overload also passes SAP2000DataBaseUnits.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.UpdateObjectFlagsFromEditedFields()
        Dim pSapModel As cSapModel = Me.GetModelForSAP
        ' Both process fields must be non-empty to target a specific process; if either is empty,
        ' the handler's shorter overload is used.
        If Me.ProcessID <> "" AndAlso Me.ProcessProgramName <> "" Then
            xZENLELIXBridgeHandler.ExportToSAPModel(pSapModel, Me.ProcessProgramName, CInt(Me.ProcessID), Me.SAP2000DataBaseUnits, False)
        Else
            xZENLELIXBridgeHandler.ExportToSAPModel(pSapModel, False)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the SAP model from the current bridge on each call; it does not return the cached
    ''' m_SAPModel.
    ''' </summary>
    Public Function GetModelForSAP() As cSapModel
        Return m_Bridge.GetModelForSAP
    End Function

    ''' <summary>
    ''' TryParse leaves 0 when the text is not a number, so blank or invalid input becomes "0"
    ''' before validation. Example: "abc" becomes "0", which the validator then receives for the
    ''' property matching that box.
    ''' </summary>
    Private Sub TextDouble_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtL1.Leave, txtLc.Leave, txtL2.Leave, txtDeckW.Leave, txtDeckH.Leave, txtH1.Leave _
        , txtHc.Leave, txtH2.Leave, txtPylonH.Leave, txtFoundDepth.Leave

        Dim pText As TextBox = TryCast(sender, TextBox)

        Dim DefaultValue As Double
        Double.TryParse(pText.Text, DefaultValue)
        pText.Text = CStr(DefaultValue)

        'Get the value from function
        Select Case pText.Name
            ' The box is matched by control name to the property name that the first
            ' SubPropertyObjects entry validates. The validated value replaces the text.
            Case Me.txtL1.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("SpanL1", CDbl(pText.Text)))
            Case Me.txtLc.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("SpanLC", CDbl(pText.Text)))
            Case Me.txtL2.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("SpanL2", CDbl(pText.Text)))
            Case Me.txtH1.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("StartH1", CDbl(pText.Text)))
            Case Me.txtHc.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("MidHc", CDbl(pText.Text)))
            Case Me.txtH2.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("EndH2", CDbl(pText.Text)))
            Case Me.txtDeckW.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("DeckW", CDbl(pText.Text)))
            Case Me.txtDeckH.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("DeckH", CDbl(pText.Text)))
            Case Me.txtPylonH.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("PylonHeight", CDbl(pText.Text)))
            Case Me.txtFoundDepth.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("FoundationDepth", CDbl(pText.Text)))
        End Select
    End Sub
    ''' <summary>
    ''' Same normalisation for the two pier-count boxes, using Int32.TryParse so fractional or
    ''' invalid text becomes 0.
    ''' </summary>
    Private Sub TextInteger_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtNPiersL.Leave, txtNPiersR.Leave

        Dim pText As TextBox = TryCast(sender, TextBox)

        Dim DefaultValue As Integer
        Int32.TryParse(pText.Text, DefaultValue)
        pText.Text = CStr(DefaultValue)

        'Get the value from function
        Select Case pText.Name
            Case Me.txtNPiersL.Name
                ' The count goes through the Double validator, and CStr of its result is what the
                ' box then shows.
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("NPiersLeft", CInt(pText.Text)))
            Case Me.txtNPiersR.Name
                pText.text = CStr(m_Bridge.SubPropertyObjects.Item(0).GetValidatedDoubleValue("NPiersRight", CInt(pText.Text)))
        End Select
    End Sub
    ''' <summary>
    ''' An H-frame pylon forces both cable combos to double plane and locks them. Marking them
    ''' Edited makes sure the forced values reach the cable pattern flags on the next update. Other
    ''' pylon types unlock them but keep their current selection.
    ''' </summary>
    Private Sub cboPylonType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPylonType.SelectedIndexChanged
        If cboPylonType.SelectedIndex = BridgePylonTypes.HFrame Then
            Me.cboEndCable.SelectedIndex = StayCablePlanes.DoublePlane
            Me.cboEndCable.Edited = True
            Me.cboEndCable.Enabled = False

            Me.cboMainCable.SelectedIndex = StayCablePlanes.DoublePlane
            Me.cboMainCable.Edited = True
            Me.cboMainCable.Enabled = False
        Else
            Me.cboEndCable.Enabled = True
            Me.cboMainCable.Enabled = True
        End If
        ' Runs without the message box because the user changed the pylon, not the pattern; a
        ' conflicting Parallel pattern is still reset to Harp.
        Me.ValidateCablePattern(False)
    End Sub
    ''' <summary>
    ''' A pattern chosen by the user is checked with the message shown.
    ''' </summary>
    Private Sub cboCablePattern_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCablePattern.SelectedIndexChanged
        Me.ValidateCablePattern(True)
    End Sub
    ''' <summary>
    ''' A Parallel pattern is not allowed with A-frame or diamond-frame pylons and is switched to
    ''' Harp in either case.
    ''' </summary>
    Private Sub ValidateCablePattern(ByVal inShowMessage As Boolean)
        Dim myMessage As String = "Parallel cable pattern could not be used " & _
                                  "on the selected pylon type."
        If cboPylonType.SelectedIndex = BridgePylonTypes.AFrame AndAlso cboCablePattern.SelectedIndex = StayCablePatternTypes.Parallel Then
            If inShowMessage Then
                MessageBox.Show(myMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' Setting the index raises cboCablePattern_SelectedIndexChanged again. The pattern is
            ' now Harp, so the second check passes and does not recurse further.
            Me.cboCablePattern.SelectedIndex = StayCablePatternTypes.Harp
        End If

        If cboPylonType.SelectedIndex = BridgePylonTypes.DiamondFrame AndAlso cboCablePattern.SelectedIndex = StayCablePatternTypes.Parallel Then
            If inShowMessage Then
                MessageBox.Show(myMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Me.cboCablePattern.SelectedIndex = StayCablePatternTypes.Harp
        End If
    End Sub

    ''' <summary>
    ''' The foundation depth box can be edited only when the pylon footing is a pile group; any
    ''' other selection disables it and keeps its last value.
    ''' </summary>
    Private Sub cboPylonFootingType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPylonFootingType.SelectedIndexChanged
        If cboPylonFootingType.SelectedIndex = ePylonFoundationTypes.PileGroup Then
            txtFoundDepth.Enabled = True
        Else
            txtFoundDepth.Enabled = False
        End If
    End Sub

    Private Sub fCableStayedMain2Towers_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

    End Sub
End Class
