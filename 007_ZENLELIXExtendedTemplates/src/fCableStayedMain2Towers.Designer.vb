<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCableStayedMain2Towers
    Inherits ZENLELIX.ZenvoTia.fFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdComponents = New System.Windows.Forms.Button()
        Me.cmdModel = New System.Windows.Forms.Button()
        Me.cmdParamDef = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblLaneA = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lblPylonH = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblFoundDepth = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblDeckH = New System.Windows.Forms.Label()
        Me.lblDeckW = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblH2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblHc = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblH1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblL2 = New System.Windows.Forms.Label()
        Me.lblLo = New System.Windows.Forms.Label()
        Me.lblL1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPierFootingType = New ELLAZOComboBox()
        Me.cboPierType = New ELLAZOComboBox()
        Me.txtNPiersR = New ELLAZOTextBox()
        Me.txtNPiersL = New ELLAZOTextBox()
        Me.cboMainCable = New ELLAZOComboBox()
        Me.cboCablePattern = New ELLAZOComboBox()
        Me.cboEndCable = New ELLAZOComboBox()
        Me.txtNLanes = New ELLAZOTextBox()
        Me.txtLaneWidth = New ELLAZOTextBox()
        Me.cboPylonFootingType = New ELLAZOComboBox()
        Me.cboPylonType = New ELLAZOComboBox()
        Me.cboPylonFoundationType = New ELLAZOComboBox()
        Me.txtPylonH = New ELLAZOTextBox()
        Me.txtFoundDepth = New ELLAZOTextBox()
        Me.cboDeckType = New ELLAZOComboBox()
        Me.txtDeckH = New ELLAZOTextBox()
        Me.txtDeckW = New ELLAZOTextBox()
        Me.txtH2 = New ELLAZOTextBox()
        Me.txtHc = New ELLAZOTextBox()
        Me.txtH1 = New ELLAZOTextBox()
        Me.txtL2 = New ELLAZOTextBox()
        Me.txtLc = New ELLAZOTextBox()
        Me.txtL1 = New ELLAZOTextBox()
        Me.grpMain.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMain
        '
        Me.grpMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpMain.Controls.Add(Me.cmdOK)
        Me.grpMain.Controls.Add(Me.cmdCancel)
        Me.grpMain.Controls.Add(Me.cmdComponents)
        Me.grpMain.Controls.Add(Me.cmdModel)
        Me.grpMain.Controls.Add(Me.cmdParamDef)
        Me.grpMain.Controls.Add(Me.GroupBox5)
        Me.grpMain.Controls.Add(Me.GroupBox6)
        Me.grpMain.Controls.Add(Me.GroupBox4)
        Me.grpMain.Controls.Add(Me.GroupBox7)
        Me.grpMain.Controls.Add(Me.GroupBox2)
        Me.grpMain.Controls.Add(Me.GroupBox3)
        Me.grpMain.Controls.Add(Me.GroupBox1)
        Me.grpMain.Location = New System.Drawing.Point(9, 3)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Padding = New System.Windows.Forms.Padding(2)
        Me.grpMain.Size = New System.Drawing.Size(732, 447)
        Me.grpMain.TabIndex = 1
        Me.grpMain.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(588, 383)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(129, 22)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(588, 412)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(129, 22)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdComponents
        '
        Me.cmdComponents.Location = New System.Drawing.Point(588, 77)
        Me.cmdComponents.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdComponents.Name = "cmdComponents"
        Me.cmdComponents.Size = New System.Drawing.Size(129, 22)
        Me.cmdComponents.TabIndex = 10
        Me.cmdComponents.Text = "Component Details..."
        Me.cmdComponents.UseVisualStyleBackColor = True
        '
        'cmdModel
        '
        Me.cmdModel.Location = New System.Drawing.Point(588, 48)
        Me.cmdModel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdModel.Name = "cmdModel"
        Me.cmdModel.Size = New System.Drawing.Size(129, 22)
        Me.cmdModel.TabIndex = 9
        Me.cmdModel.Text = "Model View..."
        Me.cmdModel.UseVisualStyleBackColor = True
        '
        'cmdParamDef
        '
        Me.cmdParamDef.Location = New System.Drawing.Point(588, 19)
        Me.cmdParamDef.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdParamDef.Name = "cmdParamDef"
        Me.cmdParamDef.Size = New System.Drawing.Size(129, 22)
        Me.cmdParamDef.TabIndex = 8
        Me.cmdParamDef.Text = " Parametric Definition..."
        Me.cmdParamDef.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cboPierFootingType)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.cboPierType)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.txtNPiersR)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.txtNPiersL)
        Me.GroupBox5.Location = New System.Drawing.Point(300, 127)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(272, 148)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = " Piers "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(17, 51)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(69, 13)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Footing Type"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(17, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(52, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Pier Type"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(97, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Piers in Right Span"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Piers in Left Span"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cboMainCable)
        Me.GroupBox6.Controls.Add(Me.cboCablePattern)
        Me.GroupBox6.Controls.Add(Me.cboEndCable)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 240)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(272, 107)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = " Cable Planes and Pattern"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(17, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Cable Pattern"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(17, 75)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(58, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Main Span"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(17, 50)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(59, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "End Spans"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtNLanes)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.txtLaneWidth)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.lblLaneA)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 355)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(272, 79)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " Lanes "
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(17, 25)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 13)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Number, N"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(17, 50)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Lane Width, A"
        '
        'lblLaneA
        '
        Me.lblLaneA.AutoSize = True
        Me.lblLaneA.Location = New System.Drawing.Point(237, 50)
        Me.lblLaneA.Name = "lblLaneA"
        Me.lblLaneA.Size = New System.Drawing.Size(15, 13)
        Me.lblLaneA.TabIndex = 7
        Me.lblLaneA.Text = "m"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cboPylonFootingType)
        Me.GroupBox7.Controls.Add(Me.lblPylonH)
        Me.GroupBox7.Controls.Add(Me.Label17)
        Me.GroupBox7.Controls.Add(Me.cboPylonType)
        Me.GroupBox7.Controls.Add(Me.lblFoundDepth)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.cboPylonFoundationType)
        Me.GroupBox7.Controls.Add(Me.txtPylonH)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.txtFoundDepth)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Controls.Add(Me.Label24)
        Me.GroupBox7.Location = New System.Drawing.Point(300, 281)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(272, 153)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Pylons"
        '
        'lblPylonH
        '
        Me.lblPylonH.AutoSize = True
        Me.lblPylonH.Location = New System.Drawing.Point(237, 50)
        Me.lblPylonH.Name = "lblPylonH"
        Me.lblPylonH.Size = New System.Drawing.Size(15, 13)
        Me.lblPylonH.TabIndex = 7
        Me.lblPylonH.Text = "m"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(17, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 13)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "Footing Type"
        '
        'lblFoundDepth
        '
        Me.lblFoundDepth.AutoSize = True
        Me.lblFoundDepth.Location = New System.Drawing.Point(237, 125)
        Me.lblFoundDepth.Name = "lblFoundDepth"
        Me.lblFoundDepth.Size = New System.Drawing.Size(15, 13)
        Me.lblFoundDepth.TabIndex = 9
        Me.lblFoundDepth.Text = "m"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Pylon Type"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 75)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Foundation Type"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(17, 50)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(67, 13)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "Pylon Height"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(17, 125)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 5
        Me.Label24.Text = "Total Depth"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboDeckType)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtDeckH)
        Me.GroupBox2.Controls.Add(Me.txtDeckW)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.lblDeckH)
        Me.GroupBox2.Controls.Add(Me.lblDeckW)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 127)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(272, 107)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Deck Parameters"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(17, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Deck Type"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(17, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Deck Depth, H"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Deck Width, W"
        '
        'lblDeckH
        '
        Me.lblDeckH.AutoSize = True
        Me.lblDeckH.Location = New System.Drawing.Point(237, 50)
        Me.lblDeckH.Name = "lblDeckH"
        Me.lblDeckH.Size = New System.Drawing.Size(15, 13)
        Me.lblDeckH.TabIndex = 2
        Me.lblDeckH.Text = "m"
        '
        'lblDeckW
        '
        Me.lblDeckW.AutoSize = True
        Me.lblDeckW.Location = New System.Drawing.Point(237, 25)
        Me.lblDeckW.Name = "lblDeckW"
        Me.lblDeckW.Size = New System.Drawing.Size(15, 13)
        Me.lblDeckW.TabIndex = 2
        Me.lblDeckW.Text = "m"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblH2)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.lblHc)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.lblH1)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtH2)
        Me.GroupBox3.Controls.Add(Me.txtHc)
        Me.GroupBox3.Controls.Add(Me.txtH1)
        Me.GroupBox3.Location = New System.Drawing.Point(300, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(272, 107)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Heights (from top of footing)"
        '
        'lblH2
        '
        Me.lblH2.AutoSize = True
        Me.lblH2.Location = New System.Drawing.Point(237, 75)
        Me.lblH2.Name = "lblH2"
        Me.lblH2.Size = New System.Drawing.Size(15, 13)
        Me.lblH2.TabIndex = 2
        Me.lblH2.Text = "m"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "At Center, Hc"
        '
        'lblHc
        '
        Me.lblHc.AutoSize = True
        Me.lblHc.Location = New System.Drawing.Point(237, 50)
        Me.lblHc.Name = "lblHc"
        Me.lblHc.Size = New System.Drawing.Size(15, 13)
        Me.lblHc.TabIndex = 2
        Me.lblHc.Text = "m"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Right End, H2"
        '
        'lblH1
        '
        Me.lblH1.AutoSize = True
        Me.lblH1.Location = New System.Drawing.Point(237, 25)
        Me.lblH1.Name = "lblH1"
        Me.lblH1.Size = New System.Drawing.Size(15, 13)
        Me.lblH1.TabIndex = 2
        Me.lblH1.Text = "m"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Left End, H1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblL2)
        Me.GroupBox1.Controls.Add(Me.lblLo)
        Me.GroupBox1.Controls.Add(Me.lblL1)
        Me.GroupBox1.Controls.Add(Me.txtL2)
        Me.GroupBox1.Controls.Add(Me.txtLc)
        Me.GroupBox1.Controls.Add(Me.txtL1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 107)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Spans "
        '
        'lblL2
        '
        Me.lblL2.AutoSize = True
        Me.lblL2.Location = New System.Drawing.Point(237, 75)
        Me.lblL2.Name = "lblL2"
        Me.lblL2.Size = New System.Drawing.Size(15, 13)
        Me.lblL2.TabIndex = 2
        Me.lblL2.Text = "m"
        '
        'lblLo
        '
        Me.lblLo.AutoSize = True
        Me.lblLo.Location = New System.Drawing.Point(237, 50)
        Me.lblLo.Name = "lblLo"
        Me.lblLo.Size = New System.Drawing.Size(15, 13)
        Me.lblLo.TabIndex = 2
        Me.lblLo.Text = "m"
        '
        'lblL1
        '
        Me.lblL1.AutoSize = True
        Me.lblL1.Location = New System.Drawing.Point(237, 25)
        Me.lblL1.Name = "lblL1"
        Me.lblL1.Size = New System.Drawing.Size(15, 13)
        Me.lblL1.TabIndex = 2
        Me.lblL1.Text = "m"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Main Span, Lo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Right Span. L2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Left Span, L1"
        '
        'cboPierFootingType
        '
        Me.cboPierFootingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPierFootingType.Edited = False
        Me.cboPierFootingType.FormattingEnabled = True
        Me.cboPierFootingType.Location = New System.Drawing.Point(137, 47)
        Me.cboPierFootingType.Name = "cboPierFootingType"
        Me.cboPierFootingType.Size = New System.Drawing.Size(94, 21)
        Me.cboPierFootingType.TabIndex = 12
        '
        'cboPierType
        '
        Me.cboPierType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPierType.Edited = False
        Me.cboPierType.FormattingEnabled = True
        Me.cboPierType.Location = New System.Drawing.Point(137, 22)
        Me.cboPierType.Name = "cboPierType"
        Me.cboPierType.Size = New System.Drawing.Size(94, 21)
        Me.cboPierType.TabIndex = 8
        '
        'txtNPiersR
        '
        Me.txtNPiersR.Edited = False
        Me.txtNPiersR.IsNumber = False
        Me.txtNPiersR.Location = New System.Drawing.Point(137, 97)
        Me.txtNPiersR.Name = "txtNPiersR"
        Me.txtNPiersR.Size = New System.Drawing.Size(94, 20)
        Me.txtNPiersR.TabIndex = 1
        Me.txtNPiersR.Text = "1"
        '
        'txtNPiersL
        '
        Me.txtNPiersL.Edited = False
        Me.txtNPiersL.IsNumber = False
        Me.txtNPiersL.Location = New System.Drawing.Point(137, 72)
        Me.txtNPiersL.Name = "txtNPiersL"
        Me.txtNPiersL.Size = New System.Drawing.Size(94, 20)
        Me.txtNPiersL.TabIndex = 0
        Me.txtNPiersL.Text = "1"
        '
        'cboMainCable
        '
        Me.cboMainCable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMainCable.Edited = False
        Me.cboMainCable.FormattingEnabled = True
        Me.cboMainCable.Location = New System.Drawing.Point(137, 72)
        Me.cboMainCable.Name = "cboMainCable"
        Me.cboMainCable.Size = New System.Drawing.Size(94, 21)
        Me.cboMainCable.TabIndex = 2
        '
        'cboCablePattern
        '
        Me.cboCablePattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCablePattern.Edited = False
        Me.cboCablePattern.FormattingEnabled = True
        Me.cboCablePattern.Location = New System.Drawing.Point(137, 22)
        Me.cboCablePattern.Name = "cboCablePattern"
        Me.cboCablePattern.Size = New System.Drawing.Size(94, 21)
        Me.cboCablePattern.TabIndex = 0
        '
        'cboEndCable
        '
        Me.cboEndCable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEndCable.Edited = False
        Me.cboEndCable.FormattingEnabled = True
        Me.cboEndCable.Location = New System.Drawing.Point(137, 47)
        Me.cboEndCable.Name = "cboEndCable"
        Me.cboEndCable.Size = New System.Drawing.Size(94, 21)
        Me.cboEndCable.TabIndex = 1
        '
        'txtNLanes
        '
        Me.txtNLanes.Edited = False
        Me.txtNLanes.IsNumber = False
        Me.txtNLanes.Location = New System.Drawing.Point(137, 18)
        Me.txtNLanes.Name = "txtNLanes"
        Me.txtNLanes.Size = New System.Drawing.Size(94, 20)
        Me.txtNLanes.TabIndex = 0
        Me.txtNLanes.Text = "6"
        '
        'txtLaneWidth
        '
        Me.txtLaneWidth.Edited = False
        Me.txtLaneWidth.IsNumber = False
        Me.txtLaneWidth.Location = New System.Drawing.Point(137, 47)
        Me.txtLaneWidth.Name = "txtLaneWidth"
        Me.txtLaneWidth.Size = New System.Drawing.Size(94, 20)
        Me.txtLaneWidth.TabIndex = 1
        Me.txtLaneWidth.Text = "3.2"
        '
        'cboPylonFootingType
        '
        Me.cboPylonFootingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPylonFootingType.Edited = False
        Me.cboPylonFootingType.FormattingEnabled = True
        Me.cboPylonFootingType.Location = New System.Drawing.Point(137, 96)
        Me.cboPylonFootingType.Name = "cboPylonFootingType"
        Me.cboPylonFootingType.Size = New System.Drawing.Size(94, 21)
        Me.cboPylonFootingType.TabIndex = 10
        '
        'cboPylonType
        '
        Me.cboPylonType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPylonType.Edited = False
        Me.cboPylonType.FormattingEnabled = True
        Me.cboPylonType.Location = New System.Drawing.Point(137, 21)
        Me.cboPylonType.Name = "cboPylonType"
        Me.cboPylonType.Size = New System.Drawing.Size(94, 21)
        Me.cboPylonType.TabIndex = 0
        '
        'cboPylonFoundationType
        '
        Me.cboPylonFoundationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPylonFoundationType.Edited = False
        Me.cboPylonFoundationType.FormattingEnabled = True
        Me.cboPylonFoundationType.Location = New System.Drawing.Point(137, 71)
        Me.cboPylonFoundationType.Name = "cboPylonFoundationType"
        Me.cboPylonFoundationType.Size = New System.Drawing.Size(94, 21)
        Me.cboPylonFoundationType.TabIndex = 0
        '
        'txtPylonH
        '
        Me.txtPylonH.Edited = False
        Me.txtPylonH.IsNumber = False
        Me.txtPylonH.Location = New System.Drawing.Point(137, 47)
        Me.txtPylonH.Name = "txtPylonH"
        Me.txtPylonH.Size = New System.Drawing.Size(94, 20)
        Me.txtPylonH.TabIndex = 1
        Me.txtPylonH.Text = "100"
        '
        'txtFoundDepth
        '
        Me.txtFoundDepth.Edited = False
        Me.txtFoundDepth.IsNumber = False
        Me.txtFoundDepth.Location = New System.Drawing.Point(137, 122)
        Me.txtFoundDepth.Name = "txtFoundDepth"
        Me.txtFoundDepth.Size = New System.Drawing.Size(94, 20)
        Me.txtFoundDepth.TabIndex = 1
        Me.txtFoundDepth.Text = "40"
        '
        'cboDeckType
        '
        Me.cboDeckType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeckType.Edited = False
        Me.cboDeckType.FormattingEnabled = True
        Me.cboDeckType.Location = New System.Drawing.Point(137, 72)
        Me.cboDeckType.Name = "cboDeckType"
        Me.cboDeckType.Size = New System.Drawing.Size(94, 21)
        Me.cboDeckType.TabIndex = 2
        '
        'txtDeckH
        '
        Me.txtDeckH.Edited = False
        Me.txtDeckH.IsNumber = False
        Me.txtDeckH.Location = New System.Drawing.Point(137, 47)
        Me.txtDeckH.Name = "txtDeckH"
        Me.txtDeckH.Size = New System.Drawing.Size(94, 20)
        Me.txtDeckH.TabIndex = 1
        Me.txtDeckH.Text = "1.5"
        '
        'txtDeckW
        '
        Me.txtDeckW.Edited = False
        Me.txtDeckW.IsNumber = False
        Me.txtDeckW.Location = New System.Drawing.Point(137, 22)
        Me.txtDeckW.Name = "txtDeckW"
        Me.txtDeckW.Size = New System.Drawing.Size(94, 20)
        Me.txtDeckW.TabIndex = 0
        Me.txtDeckW.Text = "26"
        '
        'txtH2
        '
        Me.txtH2.Edited = False
        Me.txtH2.IsNumber = False
        Me.txtH2.Location = New System.Drawing.Point(137, 72)
        Me.txtH2.Name = "txtH2"
        Me.txtH2.Size = New System.Drawing.Size(94, 20)
        Me.txtH2.TabIndex = 2
        Me.txtH2.Text = "20"
        '
        'txtHc
        '
        Me.txtHc.Edited = False
        Me.txtHc.IsNumber = False
        Me.txtHc.Location = New System.Drawing.Point(137, 47)
        Me.txtHc.Name = "txtHc"
        Me.txtHc.Size = New System.Drawing.Size(94, 20)
        Me.txtHc.TabIndex = 1
        Me.txtHc.Text = "25"
        '
        'txtH1
        '
        Me.txtH1.Edited = False
        Me.txtH1.IsNumber = False
        Me.txtH1.Location = New System.Drawing.Point(137, 22)
        Me.txtH1.Name = "txtH1"
        Me.txtH1.Size = New System.Drawing.Size(94, 20)
        Me.txtH1.TabIndex = 0
        Me.txtH1.Text = "20"
        '
        'txtL2
        '
        Me.txtL2.Edited = False
        Me.txtL2.IsNumber = False
        Me.txtL2.Location = New System.Drawing.Point(137, 72)
        Me.txtL2.Name = "txtL2"
        Me.txtL2.Size = New System.Drawing.Size(94, 20)
        Me.txtL2.TabIndex = 2
        Me.txtL2.Text = "100"
        '
        'txtLc
        '
        Me.txtLc.Edited = False
        Me.txtLc.IsNumber = False
        Me.txtLc.Location = New System.Drawing.Point(137, 47)
        Me.txtLc.Name = "txtLc"
        Me.txtLc.Size = New System.Drawing.Size(94, 20)
        Me.txtLc.TabIndex = 1
        Me.txtLc.Text = "220"
        '
        'txtL1
        '
        Me.txtL1.Edited = False
        Me.txtL1.IsNumber = False
        Me.txtL1.Location = New System.Drawing.Point(137, 22)
        Me.txtL1.Name = "txtL1"
        Me.txtL1.Size = New System.Drawing.Size(94, 20)
        Me.txtL1.TabIndex = 0
        Me.txtL1.Text = "100"
        '
        'fCableStayedMain2Towers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 460)
        Me.Controls.Add(Me.grpMain)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fCableStayedMain2Towers"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Cable Stayed Bridge"
        Me.grpMain.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtNPiersR As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNPiersL As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cboMainCable As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents cboCablePattern As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents cboEndCable As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cboPylonFoundationType As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFoundDepth As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPylonH As System.Windows.Forms.Label
    Friend WithEvents cboPylonType As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPylonH As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboDeckType As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDeckH As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents txtDeckW As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblDeckH As System.Windows.Forms.Label
    Friend WithEvents lblDeckW As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblH2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblHc As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblH1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtH2 As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents txtHc As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents txtH1 As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblL2 As System.Windows.Forms.Label
    Friend WithEvents lblLo As System.Windows.Forms.Label
    Friend WithEvents lblL1 As System.Windows.Forms.Label
    Friend WithEvents txtL2 As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents txtLc As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents txtL1 As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdComponents As System.Windows.Forms.Button
    Friend WithEvents cmdModel As System.Windows.Forms.Button
    Friend WithEvents cmdParamDef As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNLanes As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtLaneWidth As ZENLELIX.ExtendedTemplates.ELLAZOTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblLaneA As System.Windows.Forms.Label
    Friend WithEvents lblFoundDepth As System.Windows.Forms.Label
    Friend WithEvents cboPierType As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboPylonFootingType As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboPierFootingType As ZENLELIX.ExtendedTemplates.ELLAZOComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
