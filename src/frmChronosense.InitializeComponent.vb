Partial Public Class frmChronosense
    Inherits System.Windows.Forms.Form

    '-----FORM COMPONENTS--------------------------------------------------------------------------------#
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChronosense))
        Me.grpInstellingen = New System.Windows.Forms.GroupBox()
        Me.grpSpecialCmd = New System.Windows.Forms.GroupBox()
        Me.btSendCommand = New System.Windows.Forms.Button()
        Me.rtbCmdMonitor = New System.Windows.Forms.RichTextBox()
        Me.cmbSpecialCmd = New System.Windows.Forms.ComboBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.SetUpButton = New System.Windows.Forms.Button()
        Me.grpTaal = New System.Windows.Forms.GroupBox()
        Me.cbSpecialCmd = New System.Windows.Forms.CheckBox()
        Me.pbxGangProgrammingState = New System.Windows.Forms.PictureBox()
        Me.btnUsbRead = New System.Windows.Forms.Button()
        Me.cmbCompoort = New System.Windows.Forms.ComboBox()
        Me.btnUsbProgram = New System.Windows.Forms.Button()
        Me.lblCompoort = New System.Windows.Forms.Label()
        Me.cbMultiProg = New System.Windows.Forms.CheckBox()
        Me.grpBesparing = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.cmbCurrency = New System.Windows.Forms.ComboBox()
        Me.txtCost = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblTotalSavingCost = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblProcentueel = New System.Windows.Forms.Label()
        Me.lblDim = New System.Windows.Forms.Label()
        Me.lblBesparing = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMax = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.grpGrafiek = New System.Windows.Forms.GroupBox()
        Me.grpLichtNiveau3 = New System.Windows.Forms.GroupBox()
        Me.txtPercentage3 = New System.Windows.Forms.Label()
        Me.lblPercentage_3 = New System.Windows.Forms.Label()
        Me.txtStopTijd3 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtStartTijd3 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblStop_3 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblStart_3 = New System.Windows.Forms.Label()
        Me.trbTijd3 = New System.Windows.Forms.TrackBar()
        Me.trbNiveau3 = New System.Windows.Forms.TrackBar()
        Me.pbxDranovex = New System.Windows.Forms.PictureBox()
        Me.pnlMinimum = New System.Windows.Forms.Panel()
        Me.lblGL07 = New System.Windows.Forms.Label()
        Me.lblGL05 = New System.Windows.Forms.Label()
        Me.lblGL03 = New System.Windows.Forms.Label()
        Me.grpLichtNiveau5 = New System.Windows.Forms.GroupBox()
        Me.lblStart_5 = New System.Windows.Forms.Label()
        Me.txtStartTijd5 = New System.Windows.Forms.Label()
        Me.txtPercentage5 = New System.Windows.Forms.Label()
        Me.lblPercentage_5 = New System.Windows.Forms.Label()
        Me.trbNiveau5 = New System.Windows.Forms.TrackBar()
        Me.lblGL01 = New System.Windows.Forms.Label()
        Me.grpLichtNiveau4 = New System.Windows.Forms.GroupBox()
        Me.txtPercentage4 = New System.Windows.Forms.Label()
        Me.lblPercentage_4 = New System.Windows.Forms.Label()
        Me.txtStopTijd4 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtStartTijd4 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblStop_4 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblStart_4 = New System.Windows.Forms.Label()
        Me.trbTijd4 = New System.Windows.Forms.TrackBar()
        Me.trbNiveau4 = New System.Windows.Forms.TrackBar()
        Me.lblGL23 = New System.Windows.Forms.Label()
        Me.lblGL21 = New System.Windows.Forms.Label()
        Me.lblGL19 = New System.Windows.Forms.Label()
        Me.lblGL17 = New System.Windows.Forms.Label()
        Me.lblGL100 = New System.Windows.Forms.Label()
        Me.lblGL90 = New System.Windows.Forms.Label()
        Me.lblGL60 = New System.Windows.Forms.Label()
        Me.lblGL80 = New System.Windows.Forms.Label()
        Me.lblGL30 = New System.Windows.Forms.Label()
        Me.lblGL70 = New System.Windows.Forms.Label()
        Me.lblGL50 = New System.Windows.Forms.Label()
        Me.lblGL20 = New System.Windows.Forms.Label()
        Me.lblGL40 = New System.Windows.Forms.Label()
        Me.lblGL10 = New System.Windows.Forms.Label()
        Me.lblGL09 = New System.Windows.Forms.Label()
        Me.lblGL15 = New System.Windows.Forms.Label()
        Me.pnlOmtrek = New System.Windows.Forms.Panel()
        Me.pnlLicht4 = New System.Windows.Forms.Panel()
        Me.pnlLicht5 = New System.Windows.Forms.Panel()
        Me.pnlLicht3 = New System.Windows.Forms.Panel()
        Me.pnlDim5 = New System.Windows.Forms.Panel()
        Me.pnlLicht2 = New System.Windows.Forms.Panel()
        Me.pnlLicht1 = New System.Windows.Forms.Panel()
        Me.pnlDim4 = New System.Windows.Forms.Panel()
        Me.pnlDim3 = New System.Windows.Forms.Panel()
        Me.pnlDim2 = New System.Windows.Forms.Panel()
        Me.pnlDim1 = New System.Windows.Forms.Panel()
        Me.grpLichtNiveau2 = New System.Windows.Forms.GroupBox()
        Me.txtStopTijd2 = New System.Windows.Forms.Label()
        Me.txtPercentage2 = New System.Windows.Forms.Label()
        Me.txtStartTijd2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblStop_2 = New System.Windows.Forms.Label()
        Me.lblPercentage_2 = New System.Windows.Forms.Label()
        Me.lblStart_2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.trbTijd2 = New System.Windows.Forms.TrackBar()
        Me.trbNiveau2 = New System.Windows.Forms.TrackBar()
        Me.grpLichtNiveau1 = New System.Windows.Forms.GroupBox()
        Me.txtStopTijd1 = New System.Windows.Forms.Label()
        Me.txtStartTijd1 = New System.Windows.Forms.Label()
        Me.txtPercentage1 = New System.Windows.Forms.Label()
        Me.lblLN1Text7 = New System.Windows.Forms.Label()
        Me.lblLN1Text8 = New System.Windows.Forms.Label()
        Me.lblStop_1 = New System.Windows.Forms.Label()
        Me.lblLN1Text6 = New System.Windows.Forms.Label()
        Me.lblPercentage_1 = New System.Windows.Forms.Label()
        Me.trbTijd1 = New System.Windows.Forms.TrackBar()
        Me.lblStart_1 = New System.Windows.Forms.Label()
        Me.trbNiveau1 = New System.Windows.Forms.TrackBar()
        Me.grpLampSelectie = New System.Windows.Forms.GroupBox()
        Me.cbReadOnly = New System.Windows.Forms.CheckBox()
        Me.cmbCountryList = New System.Windows.Forms.ComboBox()
        Me.lblLocatie = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmbMidnightOffset = New System.Windows.Forms.ComboBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblDimregime = New System.Windows.Forms.Label()
        Me.txtDimregime = New System.Windows.Forms.TextBox()
        Me.lblLamp = New System.Windows.Forms.Label()
        Me.cmbLampType = New System.Windows.Forms.ComboBox()
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.ofdSelectFile = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.timUsbProgramming = New System.Windows.Forms.Timer(Me.components)
        Me.USBDetection = New System.Windows.Forms.Timer(Me.components)
        Me.grpInstellingen.SuspendLayout()
        Me.grpSpecialCmd.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpTaal.SuspendLayout()
        CType(Me.pbxGangProgrammingState, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBesparing.SuspendLayout()
        Me.grpGrafiek.SuspendLayout()
        Me.grpLichtNiveau3.SuspendLayout()
        CType(Me.trbTijd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbNiveau3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxDranovex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLichtNiveau5.SuspendLayout()
        CType(Me.trbNiveau5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLichtNiveau4.SuspendLayout()
        CType(Me.trbTijd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbNiveau4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOmtrek.SuspendLayout()
        Me.grpLichtNiveau2.SuspendLayout()
        CType(Me.trbTijd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbNiveau2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLichtNiveau1.SuspendLayout()
        CType(Me.trbTijd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbNiveau1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLampSelectie.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpInstellingen
        '
        Me.grpInstellingen.Controls.Add(Me.grpSpecialCmd)
        Me.grpInstellingen.Controls.Add(Me.RadioButton4)
        Me.grpInstellingen.Controls.Add(Me.GroupBox1)
        Me.grpInstellingen.Controls.Add(Me.PrintButton)
        Me.grpInstellingen.Controls.Add(Me.SetUpButton)
        Me.grpInstellingen.Controls.Add(Me.grpTaal)
        Me.grpInstellingen.Controls.Add(Me.grpBesparing)
        Me.grpInstellingen.Controls.Add(Me.grpGrafiek)
        Me.grpInstellingen.Controls.Add(Me.grpLichtNiveau2)
        Me.grpInstellingen.Controls.Add(Me.grpLichtNiveau1)
        Me.grpInstellingen.Controls.Add(Me.grpLampSelectie)
        Me.grpInstellingen.Location = New System.Drawing.Point(11, 5)
        Me.grpInstellingen.MaximumSize = New System.Drawing.Size(929, 535)
        Me.grpInstellingen.Name = "grpInstellingen"
        Me.grpInstellingen.Size = New System.Drawing.Size(929, 535)
        Me.grpInstellingen.TabIndex = 3
        Me.grpInstellingen.TabStop = False
        Me.grpInstellingen.Text = "Instellingen"
        '
        'grpSpecialCmd
        '
        Me.grpSpecialCmd.Controls.Add(Me.btSendCommand)
        Me.grpSpecialCmd.Controls.Add(Me.rtbCmdMonitor)
        Me.grpSpecialCmd.Controls.Add(Me.cmbSpecialCmd)
        Me.grpSpecialCmd.Location = New System.Drawing.Point(484, 19)
        Me.grpSpecialCmd.Name = "grpSpecialCmd"
        Me.grpSpecialCmd.Size = New System.Drawing.Size(434, 507)
        Me.grpSpecialCmd.TabIndex = 50
        Me.grpSpecialCmd.TabStop = False
        Me.grpSpecialCmd.Text = "Commands"
        Me.grpSpecialCmd.Visible = False
        '
        'btSendCommand
        '
        Me.btSendCommand.Location = New System.Drawing.Point(163, 17)
        Me.btSendCommand.Name = "btSendCommand"
        Me.btSendCommand.Size = New System.Drawing.Size(62, 23)
        Me.btSendCommand.TabIndex = 2
        Me.btSendCommand.Text = "Send"
        Me.btSendCommand.UseVisualStyleBackColor = True
        '
        'rtbCmdMonitor
        '
        Me.rtbCmdMonitor.BackColor = System.Drawing.SystemColors.Window
        Me.rtbCmdMonitor.Location = New System.Drawing.Point(23, 61)
        Me.rtbCmdMonitor.Name = "rtbCmdMonitor"
        Me.rtbCmdMonitor.ReadOnly = True
        Me.rtbCmdMonitor.Size = New System.Drawing.Size(389, 429)
        Me.rtbCmdMonitor.TabIndex = 1
        Me.rtbCmdMonitor.Text = ""
        '
        'cmbSpecialCmd
        '
        Me.cmbSpecialCmd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpecialCmd.FormattingEnabled = True
        Me.cmbSpecialCmd.Items.AddRange(New Object() {"VER", "DAT", "UID", "TEM", "ATE MODE"})
        Me.cmbSpecialCmd.Location = New System.Drawing.Point(23, 19)
        Me.cmbSpecialCmd.Name = "cmbSpecialCmd"
        Me.cmbSpecialCmd.Size = New System.Drawing.Size(128, 21)
        Me.cmbSpecialCmd.TabIndex = 0
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(28, 443)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(94, 17)
        Me.RadioButton4.TabIndex = 34
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "USB PC Cable"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(468, 40)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mode of Operation"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(11, 17)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(91, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "TIMER ONLY"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(154, 17)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(116, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "SENSOR + TIMER"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(312, 17)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "SENSOR ONLY"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.Transparent
        Me.PrintButton.Image = My.Resources.Resources.printer
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PrintButton.Location = New System.Drawing.Point(87, 474)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(55, 52)
        Me.PrintButton.TabIndex = 32
        Me.PrintButton.Text = "Report"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'SetUpButton
        '
        Me.SetUpButton.BackColor = System.Drawing.Color.Transparent
        Me.SetUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SetUpButton.FlatAppearance.BorderSize = 0
        Me.SetUpButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetUpButton.Image = My.Resources.Resources.leftarrow
        Me.SetUpButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SetUpButton.Location = New System.Drawing.Point(13, 474)
        Me.SetUpButton.Name = "SetUpButton"
        Me.SetUpButton.Size = New System.Drawing.Size(55, 52)
        Me.SetUpButton.TabIndex = 31
        Me.SetUpButton.Text = "Back"
        Me.SetUpButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SetUpButton.UseVisualStyleBackColor = False
        '
        'grpTaal
        '
        Me.grpTaal.Controls.Add(Me.cbSpecialCmd)
        Me.grpTaal.Controls.Add(Me.pbxGangProgrammingState)
        Me.grpTaal.Controls.Add(Me.btnUsbRead)
        Me.grpTaal.Controls.Add(Me.cmbCompoort)
        Me.grpTaal.Controls.Add(Me.btnUsbProgram)
        Me.grpTaal.Controls.Add(Me.lblCompoort)
        Me.grpTaal.Controls.Add(Me.cbMultiProg)
        Me.grpTaal.Location = New System.Drawing.Point(150, 431)
        Me.grpTaal.Margin = New System.Windows.Forms.Padding(2)
        Me.grpTaal.Name = "grpTaal"
        Me.grpTaal.Padding = New System.Windows.Forms.Padding(2)
        Me.grpTaal.Size = New System.Drawing.Size(329, 95)
        Me.grpTaal.TabIndex = 30
        Me.grpTaal.TabStop = False
        Me.grpTaal.Text = "Locatie / Taal"
        Me.grpTaal.Visible = False
        '
        'cbSpecialCmd
        '
        Me.cbSpecialCmd.AutoSize = True
        Me.cbSpecialCmd.Location = New System.Drawing.Point(11, 74)
        Me.cbSpecialCmd.Name = "cbSpecialCmd"
        Me.cbSpecialCmd.Size = New System.Drawing.Size(91, 17)
        Me.cbSpecialCmd.TabIndex = 31
        Me.cbSpecialCmd.Text = "Factory Mode"
        Me.cbSpecialCmd.UseVisualStyleBackColor = True
        '
        'pbxGangProgrammingState
        '
        Me.pbxGangProgrammingState.Image = My.Resources.Resources.bullet_yellow
        Me.pbxGangProgrammingState.Location = New System.Drawing.Point(281, 15)
        Me.pbxGangProgrammingState.Name = "pbxGangProgrammingState"
        Me.pbxGangProgrammingState.Size = New System.Drawing.Size(38, 37)
        Me.pbxGangProgrammingState.TabIndex = 24
        Me.pbxGangProgrammingState.TabStop = False
        '
        'btnUsbRead
        '
        Me.btnUsbRead.Location = New System.Drawing.Point(174, 54)
        Me.btnUsbRead.Name = "btnUsbRead"
        Me.btnUsbRead.Size = New System.Drawing.Size(99, 34)
        Me.btnUsbRead.TabIndex = 25
        Me.btnUsbRead.Text = "Ophalen"
        Me.btnUsbRead.UseVisualStyleBackColor = True
        '
        'cmbCompoort
        '
        Me.cmbCompoort.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "SelectedApplicationComport", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbCompoort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompoort.FormattingEnabled = True
        Me.cmbCompoort.Location = New System.Drawing.Point(11, 32)
        Me.cmbCompoort.Name = "cmbCompoort"
        Me.cmbCompoort.Size = New System.Drawing.Size(88, 21)
        Me.cmbCompoort.TabIndex = 27
        Me.cmbCompoort.Text = My.MySettings.Default.SelectedApplicationComport
        '
        'btnUsbProgram
        '
        Me.btnUsbProgram.BackColor = System.Drawing.SystemColors.Control
        Me.btnUsbProgram.Location = New System.Drawing.Point(174, 16)
        Me.btnUsbProgram.Name = "btnUsbProgram"
        Me.btnUsbProgram.Size = New System.Drawing.Size(99, 35)
        Me.btnUsbProgram.TabIndex = 22
        Me.btnUsbProgram.Text = "Programmeer"
        Me.btnUsbProgram.UseVisualStyleBackColor = False
        '
        'lblCompoort
        '
        Me.lblCompoort.AutoSize = True
        Me.lblCompoort.Location = New System.Drawing.Point(9, 16)
        Me.lblCompoort.Name = "lblCompoort"
        Me.lblCompoort.Size = New System.Drawing.Size(31, 13)
        Me.lblCompoort.TabIndex = 28
        Me.lblCompoort.Text = "COM"
        '
        'cbMultiProg
        '
        Me.cbMultiProg.AutoSize = True
        Me.cbMultiProg.Location = New System.Drawing.Point(11, 57)
        Me.cbMultiProg.Name = "cbMultiProg"
        Me.cbMultiProg.Size = New System.Drawing.Size(116, 17)
        Me.cbMultiProg.TabIndex = 30
        Me.cbMultiProg.Text = "Gang Programming"
        Me.cbMultiProg.UseVisualStyleBackColor = True
        '
        'grpBesparing
        '
        Me.grpBesparing.Controls.Add(Me.Label12)
        Me.grpBesparing.Controls.Add(Me.lblCurrency)
        Me.grpBesparing.Controls.Add(Me.cmbCurrency)
        Me.grpBesparing.Controls.Add(Me.txtCost)
        Me.grpBesparing.Controls.Add(Me.Label13)
        Me.grpBesparing.Controls.Add(Me.lblTotalSavingCost)
        Me.grpBesparing.Controls.Add(Me.Label6)
        Me.grpBesparing.Controls.Add(Me.Label8)
        Me.grpBesparing.Controls.Add(Me.Label5)
        Me.grpBesparing.Controls.Add(Me.lblProcentueel)
        Me.grpBesparing.Controls.Add(Me.lblDim)
        Me.grpBesparing.Controls.Add(Me.lblBesparing)
        Me.grpBesparing.Controls.Add(Me.Label4)
        Me.grpBesparing.Controls.Add(Me.Label3)
        Me.grpBesparing.Controls.Add(Me.Label2)
        Me.grpBesparing.Controls.Add(Me.Label7)
        Me.grpBesparing.Controls.Add(Me.Label1)
        Me.grpBesparing.Controls.Add(Me.lblMax)
        Me.grpBesparing.Controls.Add(Me.lblText)
        Me.grpBesparing.Location = New System.Drawing.Point(13, 314)
        Me.grpBesparing.Margin = New System.Windows.Forms.Padding(2)
        Me.grpBesparing.Name = "grpBesparing"
        Me.grpBesparing.Padding = New System.Windows.Forms.Padding(2)
        Me.grpBesparing.Size = New System.Drawing.Size(467, 116)
        Me.grpBesparing.TabIndex = 25
        Me.grpBesparing.TabStop = False
        Me.grpBesparing.Text = "Verbruik en besparing op jaar basis"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(341, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "Total Saving"
        '
        'lblCurrency
        '
        Me.lblCurrency.AutoSize = True
        Me.lblCurrency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrency.Location = New System.Drawing.Point(344, 85)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(11, 13)
        Me.lblCurrency.TabIndex = 40
        Me.lblCurrency.Text = "."
        '
        'cmbCurrency
        '
        Me.cmbCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCurrency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCurrency.FormattingEnabled = True
        Me.cmbCurrency.Items.AddRange(New Object() {"$", "€"})
        Me.cmbCurrency.Location = New System.Drawing.Point(342, 35)
        Me.cmbCurrency.Name = "cmbCurrency"
        Me.cmbCurrency.Size = New System.Drawing.Size(38, 21)
        Me.cmbCurrency.TabIndex = 39
        '
        'txtCost
        '
        Me.txtCost.Location = New System.Drawing.Point(383, 35)
        Me.txtCost.MaxLength = 5
        Me.txtCost.Name = "txtCost"
        Me.txtCost.Size = New System.Drawing.Size(46, 20)
        Me.txtCost.TabIndex = 38
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(428, 39)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "/kWh"
        '
        'lblTotalSavingCost
        '
        Me.lblTotalSavingCost.AutoSize = True
        Me.lblTotalSavingCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalSavingCost.Location = New System.Drawing.Point(361, 85)
        Me.lblTotalSavingCost.Name = "lblTotalSavingCost"
        Me.lblTotalSavingCost.Size = New System.Drawing.Size(31, 13)
        Me.lblTotalSavingCost.TabIndex = 36
        Me.lblTotalSavingCost.Text = "......"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(340, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Cost"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(305, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "%"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(305, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "kWh"
        '
        'lblProcentueel
        '
        Me.lblProcentueel.AutoSize = True
        Me.lblProcentueel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcentueel.Location = New System.Drawing.Point(273, 85)
        Me.lblProcentueel.Name = "lblProcentueel"
        Me.lblProcentueel.Size = New System.Drawing.Size(31, 13)
        Me.lblProcentueel.TabIndex = 33
        Me.lblProcentueel.Text = "......"
        '
        'lblDim
        '
        Me.lblDim.AutoSize = True
        Me.lblDim.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDim.Location = New System.Drawing.Point(7, 85)
        Me.lblDim.Name = "lblDim"
        Me.lblDim.Size = New System.Drawing.Size(31, 13)
        Me.lblDim.TabIndex = 28
        Me.lblDim.Text = "......"
        '
        'lblBesparing
        '
        Me.lblBesparing.AutoSize = True
        Me.lblBesparing.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBesparing.Location = New System.Drawing.Point(273, 38)
        Me.lblBesparing.Name = "lblBesparing"
        Me.lblBesparing.Size = New System.Drawing.Size(31, 13)
        Me.lblBesparing.TabIndex = 30
        Me.lblBesparing.Text = "......"
        Me.lblBesparing.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(272, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 14)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Procentueel"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(42, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "kWh"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "kWh"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(272, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 14)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Besparing"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Verbruik met dim-regime"
        '
        'lblMax
        '
        Me.lblMax.AutoSize = True
        Me.lblMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMax.Location = New System.Drawing.Point(7, 37)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(31, 13)
        Me.lblMax.TabIndex = 22
        Me.lblMax.Text = "......"
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Location = New System.Drawing.Point(7, 20)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(87, 13)
        Me.lblText.TabIndex = 20
        Me.lblText.Text = "Normaal verbruik"
        '
        'grpGrafiek
        '
        Me.grpGrafiek.Controls.Add(Me.grpLichtNiveau3)
        Me.grpGrafiek.Controls.Add(Me.pbxDranovex)
        Me.grpGrafiek.Controls.Add(Me.pnlMinimum)
        Me.grpGrafiek.Controls.Add(Me.lblGL07)
        Me.grpGrafiek.Controls.Add(Me.lblGL05)
        Me.grpGrafiek.Controls.Add(Me.lblGL03)
        Me.grpGrafiek.Controls.Add(Me.grpLichtNiveau5)
        Me.grpGrafiek.Controls.Add(Me.lblGL01)
        Me.grpGrafiek.Controls.Add(Me.grpLichtNiveau4)
        Me.grpGrafiek.Controls.Add(Me.lblGL23)
        Me.grpGrafiek.Controls.Add(Me.lblGL21)
        Me.grpGrafiek.Controls.Add(Me.lblGL19)
        Me.grpGrafiek.Controls.Add(Me.lblGL17)
        Me.grpGrafiek.Controls.Add(Me.lblGL100)
        Me.grpGrafiek.Controls.Add(Me.lblGL90)
        Me.grpGrafiek.Controls.Add(Me.lblGL60)
        Me.grpGrafiek.Controls.Add(Me.lblGL80)
        Me.grpGrafiek.Controls.Add(Me.lblGL30)
        Me.grpGrafiek.Controls.Add(Me.lblGL70)
        Me.grpGrafiek.Controls.Add(Me.lblGL50)
        Me.grpGrafiek.Controls.Add(Me.lblGL20)
        Me.grpGrafiek.Controls.Add(Me.lblGL40)
        Me.grpGrafiek.Controls.Add(Me.lblGL10)
        Me.grpGrafiek.Controls.Add(Me.lblGL09)
        Me.grpGrafiek.Controls.Add(Me.lblGL15)
        Me.grpGrafiek.Controls.Add(Me.pnlOmtrek)
        Me.grpGrafiek.Location = New System.Drawing.Point(484, 19)
        Me.grpGrafiek.Name = "grpGrafiek"
        Me.grpGrafiek.Size = New System.Drawing.Size(434, 507)
        Me.grpGrafiek.TabIndex = 15
        Me.grpGrafiek.TabStop = False
        Me.grpGrafiek.Text = "Grafiek Licht niveau"
        '
        'grpLichtNiveau3
        '
        Me.grpLichtNiveau3.Controls.Add(Me.txtPercentage3)
        Me.grpLichtNiveau3.Controls.Add(Me.lblPercentage_3)
        Me.grpLichtNiveau3.Controls.Add(Me.txtStopTijd3)
        Me.grpLichtNiveau3.Controls.Add(Me.Label17)
        Me.grpLichtNiveau3.Controls.Add(Me.txtStartTijd3)
        Me.grpLichtNiveau3.Controls.Add(Me.Label18)
        Me.grpLichtNiveau3.Controls.Add(Me.lblStop_3)
        Me.grpLichtNiveau3.Controls.Add(Me.Label19)
        Me.grpLichtNiveau3.Controls.Add(Me.lblStart_3)
        Me.grpLichtNiveau3.Controls.Add(Me.trbTijd3)
        Me.grpLichtNiveau3.Controls.Add(Me.trbNiveau3)
        Me.grpLichtNiveau3.Location = New System.Drawing.Point(272, 234)
        Me.grpLichtNiveau3.Name = "grpLichtNiveau3"
        Me.grpLichtNiveau3.Size = New System.Drawing.Size(542, 103)
        Me.grpLichtNiveau3.TabIndex = 9
        Me.grpLichtNiveau3.TabStop = False
        Me.grpLichtNiveau3.Text = "Instelling licht niveau 3"
        Me.grpLichtNiveau3.Visible = False
        '
        'txtPercentage3
        '
        Me.txtPercentage3.AutoSize = True
        Me.txtPercentage3.Location = New System.Drawing.Point(186, 86)
        Me.txtPercentage3.Name = "txtPercentage3"
        Me.txtPercentage3.Size = New System.Drawing.Size(25, 13)
        Me.txtPercentage3.TabIndex = 28
        Me.txtPercentage3.Text = "100"
        '
        'lblPercentage_3
        '
        Me.lblPercentage_3.AutoSize = True
        Me.lblPercentage_3.Location = New System.Drawing.Point(209, 86)
        Me.lblPercentage_3.Name = "lblPercentage_3"
        Me.lblPercentage_3.Size = New System.Drawing.Size(15, 13)
        Me.lblPercentage_3.TabIndex = 27
        Me.lblPercentage_3.Text = "%"
        '
        'txtStopTijd3
        '
        Me.txtStopTijd3.AutoSize = True
        Me.txtStopTijd3.Location = New System.Drawing.Point(421, 62)
        Me.txtStopTijd3.Name = "txtStopTijd3"
        Me.txtStopTijd3.Size = New System.Drawing.Size(34, 13)
        Me.txtStopTijd3.TabIndex = 29
        Me.txtStopTijd3.Text = "15:00"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(185, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 13)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "00:00"
        '
        'txtStartTijd3
        '
        Me.txtStartTijd3.AutoSize = True
        Me.txtStartTijd3.Location = New System.Drawing.Point(421, 26)
        Me.txtStartTijd3.Name = "txtStartTijd3"
        Me.txtStartTijd3.Size = New System.Drawing.Size(34, 13)
        Me.txtStartTijd3.TabIndex = 28
        Me.txtStartTijd3.Text = "15:00"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(345, 46)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 13)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "10:00"
        '
        'lblStop_3
        '
        Me.lblStop_3.AutoSize = True
        Me.lblStop_3.Location = New System.Drawing.Point(421, 47)
        Me.lblStop_3.Name = "lblStop_3"
        Me.lblStop_3.Size = New System.Drawing.Size(65, 13)
        Me.lblStop_3.TabIndex = 27
        Me.lblStop_3.Text = "Stop Tijdstip"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(22, 46)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(34, 13)
        Me.Label19.TabIndex = 17
        Me.Label19.Text = "15:00"
        '
        'lblStart_3
        '
        Me.lblStart_3.AutoSize = True
        Me.lblStart_3.Location = New System.Drawing.Point(421, 13)
        Me.lblStart_3.Name = "lblStart_3"
        Me.lblStart_3.Size = New System.Drawing.Size(65, 13)
        Me.lblStart_3.TabIndex = 26
        Me.lblStart_3.Text = "Start Tijdstip"
        '
        'trbTijd3
        '
        Me.trbTijd3.Location = New System.Drawing.Point(26, 15)
        Me.trbTijd3.Maximum = 76
        Me.trbTijd3.Name = "trbTijd3"
        Me.trbTijd3.Size = New System.Drawing.Size(352, 42)
        Me.trbTijd3.TabIndex = 7
        Me.trbTijd3.Value = 76
        '
        'trbNiveau3
        '
        Me.trbNiveau3.LargeChange = 2
        Me.trbNiveau3.Location = New System.Drawing.Point(26, 57)
        Me.trbNiveau3.Maximum = 20
        Me.trbNiveau3.Name = "trbNiveau3"
        Me.trbNiveau3.RightToLeftLayout = True
        Me.trbNiveau3.Size = New System.Drawing.Size(352, 42)
        Me.trbNiveau3.TabIndex = 6
        Me.trbNiveau3.Value = 20
        '
        'pbxDranovex
        '
        Me.pbxDranovex.Image = CType(resources.GetObject("pbxDranovex.Image"), System.Drawing.Image)
        Me.pbxDranovex.InitialImage = CType(resources.GetObject("pbxDranovex.InitialImage"), System.Drawing.Image)
        Me.pbxDranovex.Location = New System.Drawing.Point(197, 436)
        Me.pbxDranovex.Margin = New System.Windows.Forms.Padding(2)
        Me.pbxDranovex.Name = "pbxDranovex"
        Me.pbxDranovex.Size = New System.Drawing.Size(191, 36)
        Me.pbxDranovex.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxDranovex.TabIndex = 49
        Me.pbxDranovex.TabStop = False
        '
        'pnlMinimum
        '
        Me.pnlMinimum.BackColor = System.Drawing.SystemColors.WindowText
        Me.pnlMinimum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMinimum.Location = New System.Drawing.Point(43, 282)
        Me.pnlMinimum.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlMinimum.Name = "pnlMinimum"
        Me.pnlMinimum.Size = New System.Drawing.Size(26, 10)
        Me.pnlMinimum.TabIndex = 47
        Me.pnlMinimum.Visible = False
        '
        'lblGL07
        '
        Me.lblGL07.AutoSize = True
        Me.lblGL07.Location = New System.Drawing.Point(308, 477)
        Me.lblGL07.Name = "lblGL07"
        Me.lblGL07.Size = New System.Drawing.Size(30, 13)
        Me.lblGL07.TabIndex = 46
        Me.lblGL07.Text = "7 am"
        '
        'lblGL05
        '
        Me.lblGL05.AutoSize = True
        Me.lblGL05.Location = New System.Drawing.Point(270, 477)
        Me.lblGL05.Name = "lblGL05"
        Me.lblGL05.Size = New System.Drawing.Size(30, 13)
        Me.lblGL05.TabIndex = 45
        Me.lblGL05.Text = "5 am"
        '
        'lblGL03
        '
        Me.lblGL03.AutoSize = True
        Me.lblGL03.Location = New System.Drawing.Point(232, 477)
        Me.lblGL03.Name = "lblGL03"
        Me.lblGL03.Size = New System.Drawing.Size(30, 13)
        Me.lblGL03.TabIndex = 43
        Me.lblGL03.Text = "3 am"
        '
        'grpLichtNiveau5
        '
        Me.grpLichtNiveau5.Controls.Add(Me.lblStart_5)
        Me.grpLichtNiveau5.Controls.Add(Me.txtStartTijd5)
        Me.grpLichtNiveau5.Controls.Add(Me.txtPercentage5)
        Me.grpLichtNiveau5.Controls.Add(Me.lblPercentage_5)
        Me.grpLichtNiveau5.Controls.Add(Me.trbNiveau5)
        Me.grpLichtNiveau5.Location = New System.Drawing.Point(272, 263)
        Me.grpLichtNiveau5.Name = "grpLichtNiveau5"
        Me.grpLichtNiveau5.Size = New System.Drawing.Size(542, 73)
        Me.grpLichtNiveau5.TabIndex = 11
        Me.grpLichtNiveau5.TabStop = False
        Me.grpLichtNiveau5.Text = "Instelling licht niveau 5"
        Me.grpLichtNiveau5.Visible = False
        '
        'lblStart_5
        '
        Me.lblStart_5.AutoSize = True
        Me.lblStart_5.Location = New System.Drawing.Point(421, 16)
        Me.lblStart_5.Name = "lblStart_5"
        Me.lblStart_5.Size = New System.Drawing.Size(65, 13)
        Me.lblStart_5.TabIndex = 32
        Me.lblStart_5.Text = "Start Tijdstip"
        '
        'txtStartTijd5
        '
        Me.txtStartTijd5.AutoSize = True
        Me.txtStartTijd5.Location = New System.Drawing.Point(421, 29)
        Me.txtStartTijd5.Name = "txtStartTijd5"
        Me.txtStartTijd5.Size = New System.Drawing.Size(34, 13)
        Me.txtStartTijd5.TabIndex = 34
        Me.txtStartTijd5.Text = "15:00"
        '
        'txtPercentage5
        '
        Me.txtPercentage5.AutoSize = True
        Me.txtPercentage5.Location = New System.Drawing.Point(185, 48)
        Me.txtPercentage5.Name = "txtPercentage5"
        Me.txtPercentage5.Size = New System.Drawing.Size(25, 13)
        Me.txtPercentage5.TabIndex = 33
        Me.txtPercentage5.Text = "100"
        '
        'lblPercentage_5
        '
        Me.lblPercentage_5.AutoSize = True
        Me.lblPercentage_5.Location = New System.Drawing.Point(208, 48)
        Me.lblPercentage_5.Name = "lblPercentage_5"
        Me.lblPercentage_5.Size = New System.Drawing.Size(15, 13)
        Me.lblPercentage_5.TabIndex = 32
        Me.lblPercentage_5.Text = "%"
        '
        'trbNiveau5
        '
        Me.trbNiveau5.LargeChange = 2
        Me.trbNiveau5.Location = New System.Drawing.Point(26, 20)
        Me.trbNiveau5.Maximum = 20
        Me.trbNiveau5.Name = "trbNiveau5"
        Me.trbNiveau5.Size = New System.Drawing.Size(352, 42)
        Me.trbNiveau5.TabIndex = 6
        Me.trbNiveau5.Value = 20
        '
        'lblGL01
        '
        Me.lblGL01.AutoSize = True
        Me.lblGL01.Location = New System.Drawing.Point(195, 477)
        Me.lblGL01.Name = "lblGL01"
        Me.lblGL01.Size = New System.Drawing.Size(30, 13)
        Me.lblGL01.TabIndex = 42
        Me.lblGL01.Text = "1 am"
        '
        'grpLichtNiveau4
        '
        Me.grpLichtNiveau4.Controls.Add(Me.txtPercentage4)
        Me.grpLichtNiveau4.Controls.Add(Me.lblPercentage_4)
        Me.grpLichtNiveau4.Controls.Add(Me.txtStopTijd4)
        Me.grpLichtNiveau4.Controls.Add(Me.Label25)
        Me.grpLichtNiveau4.Controls.Add(Me.txtStartTijd4)
        Me.grpLichtNiveau4.Controls.Add(Me.Label26)
        Me.grpLichtNiveau4.Controls.Add(Me.lblStop_4)
        Me.grpLichtNiveau4.Controls.Add(Me.Label27)
        Me.grpLichtNiveau4.Controls.Add(Me.lblStart_4)
        Me.grpLichtNiveau4.Controls.Add(Me.trbTijd4)
        Me.grpLichtNiveau4.Controls.Add(Me.trbNiveau4)
        Me.grpLichtNiveau4.Location = New System.Drawing.Point(272, 260)
        Me.grpLichtNiveau4.Name = "grpLichtNiveau4"
        Me.grpLichtNiveau4.Size = New System.Drawing.Size(542, 103)
        Me.grpLichtNiveau4.TabIndex = 10
        Me.grpLichtNiveau4.TabStop = False
        Me.grpLichtNiveau4.Text = "Instelling licht niveau 4"
        Me.grpLichtNiveau4.Visible = False
        '
        'txtPercentage4
        '
        Me.txtPercentage4.AutoSize = True
        Me.txtPercentage4.Location = New System.Drawing.Point(185, 86)
        Me.txtPercentage4.Name = "txtPercentage4"
        Me.txtPercentage4.Size = New System.Drawing.Size(25, 13)
        Me.txtPercentage4.TabIndex = 31
        Me.txtPercentage4.Text = "100"
        '
        'lblPercentage_4
        '
        Me.lblPercentage_4.AutoSize = True
        Me.lblPercentage_4.Location = New System.Drawing.Point(208, 86)
        Me.lblPercentage_4.Name = "lblPercentage_4"
        Me.lblPercentage_4.Size = New System.Drawing.Size(15, 13)
        Me.lblPercentage_4.TabIndex = 30
        Me.lblPercentage_4.Text = "%"
        '
        'txtStopTijd4
        '
        Me.txtStopTijd4.AutoSize = True
        Me.txtStopTijd4.Location = New System.Drawing.Point(421, 60)
        Me.txtStopTijd4.Name = "txtStopTijd4"
        Me.txtStopTijd4.Size = New System.Drawing.Size(34, 13)
        Me.txtStopTijd4.TabIndex = 29
        Me.txtStopTijd4.Text = "15:00"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(185, 44)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(34, 13)
        Me.Label25.TabIndex = 19
        Me.Label25.Text = "00:00"
        '
        'txtStartTijd4
        '
        Me.txtStartTijd4.AutoSize = True
        Me.txtStartTijd4.Location = New System.Drawing.Point(421, 26)
        Me.txtStartTijd4.Name = "txtStartTijd4"
        Me.txtStartTijd4.Size = New System.Drawing.Size(34, 13)
        Me.txtStartTijd4.TabIndex = 28
        Me.txtStartTijd4.Text = "15:00"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(345, 44)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(34, 13)
        Me.Label26.TabIndex = 18
        Me.Label26.Text = "10:00"
        '
        'lblStop_4
        '
        Me.lblStop_4.AutoSize = True
        Me.lblStop_4.Location = New System.Drawing.Point(421, 47)
        Me.lblStop_4.Name = "lblStop_4"
        Me.lblStop_4.Size = New System.Drawing.Size(65, 13)
        Me.lblStop_4.TabIndex = 27
        Me.lblStop_4.Text = "Stop Tijdstip"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(22, 44)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(34, 13)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "15:00"
        '
        'lblStart_4
        '
        Me.lblStart_4.AutoSize = True
        Me.lblStart_4.Location = New System.Drawing.Point(421, 13)
        Me.lblStart_4.Name = "lblStart_4"
        Me.lblStart_4.Size = New System.Drawing.Size(65, 13)
        Me.lblStart_4.TabIndex = 26
        Me.lblStart_4.Text = "Start Tijdstip"
        '
        'trbTijd4
        '
        Me.trbTijd4.Location = New System.Drawing.Point(25, 15)
        Me.trbTijd4.Maximum = 76
        Me.trbTijd4.Name = "trbTijd4"
        Me.trbTijd4.Size = New System.Drawing.Size(352, 42)
        Me.trbTijd4.TabIndex = 7
        Me.trbTijd4.Value = 76
        Me.trbTijd4.Visible = False
        '
        'trbNiveau4
        '
        Me.trbNiveau4.LargeChange = 1
        Me.trbNiveau4.Location = New System.Drawing.Point(26, 57)
        Me.trbNiveau4.Maximum = 20
        Me.trbNiveau4.Name = "trbNiveau4"
        Me.trbNiveau4.Size = New System.Drawing.Size(352, 42)
        Me.trbNiveau4.TabIndex = 6
        Me.trbNiveau4.Value = 20
        '
        'lblGL23
        '
        Me.lblGL23.AutoSize = True
        Me.lblGL23.Location = New System.Drawing.Point(158, 477)
        Me.lblGL23.Name = "lblGL23"
        Me.lblGL23.Size = New System.Drawing.Size(36, 13)
        Me.lblGL23.TabIndex = 41
        Me.lblGL23.Text = "11 pm"
        '
        'lblGL21
        '
        Me.lblGL21.AutoSize = True
        Me.lblGL21.Location = New System.Drawing.Point(121, 477)
        Me.lblGL21.Name = "lblGL21"
        Me.lblGL21.Size = New System.Drawing.Size(30, 13)
        Me.lblGL21.TabIndex = 39
        Me.lblGL21.Text = "9 pm"
        '
        'lblGL19
        '
        Me.lblGL19.AutoSize = True
        Me.lblGL19.Location = New System.Drawing.Point(82, 477)
        Me.lblGL19.Name = "lblGL19"
        Me.lblGL19.Size = New System.Drawing.Size(30, 13)
        Me.lblGL19.TabIndex = 38
        Me.lblGL19.Text = "7 pm"
        '
        'lblGL17
        '
        Me.lblGL17.AutoSize = True
        Me.lblGL17.Location = New System.Drawing.Point(44, 477)
        Me.lblGL17.Name = "lblGL17"
        Me.lblGL17.Size = New System.Drawing.Size(30, 13)
        Me.lblGL17.TabIndex = 37
        Me.lblGL17.Text = "5 pm"
        '
        'lblGL100
        '
        Me.lblGL100.AutoSize = True
        Me.lblGL100.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGL100.Location = New System.Drawing.Point(3, 20)
        Me.lblGL100.Name = "lblGL100"
        Me.lblGL100.Size = New System.Drawing.Size(25, 13)
        Me.lblGL100.TabIndex = 36
        Me.lblGL100.Text = "100"
        '
        'lblGL90
        '
        Me.lblGL90.AutoSize = True
        Me.lblGL90.Location = New System.Drawing.Point(6, 61)
        Me.lblGL90.Name = "lblGL90"
        Me.lblGL90.Size = New System.Drawing.Size(19, 13)
        Me.lblGL90.TabIndex = 34
        Me.lblGL90.Text = "90"
        '
        'lblGL60
        '
        Me.lblGL60.AutoSize = True
        Me.lblGL60.Location = New System.Drawing.Point(6, 196)
        Me.lblGL60.Name = "lblGL60"
        Me.lblGL60.Size = New System.Drawing.Size(19, 13)
        Me.lblGL60.TabIndex = 34
        Me.lblGL60.Text = "60"
        '
        'lblGL80
        '
        Me.lblGL80.AutoSize = True
        Me.lblGL80.Location = New System.Drawing.Point(6, 107)
        Me.lblGL80.Name = "lblGL80"
        Me.lblGL80.Size = New System.Drawing.Size(19, 13)
        Me.lblGL80.TabIndex = 33
        Me.lblGL80.Text = "80"
        '
        'lblGL30
        '
        Me.lblGL30.AutoSize = True
        Me.lblGL30.Location = New System.Drawing.Point(6, 329)
        Me.lblGL30.Name = "lblGL30"
        Me.lblGL30.Size = New System.Drawing.Size(19, 13)
        Me.lblGL30.TabIndex = 28
        Me.lblGL30.Text = "30"
        '
        'lblGL70
        '
        Me.lblGL70.AutoSize = True
        Me.lblGL70.Location = New System.Drawing.Point(6, 151)
        Me.lblGL70.Name = "lblGL70"
        Me.lblGL70.Size = New System.Drawing.Size(19, 13)
        Me.lblGL70.TabIndex = 35
        Me.lblGL70.Text = "70"
        '
        'lblGL50
        '
        Me.lblGL50.AutoSize = True
        Me.lblGL50.Location = New System.Drawing.Point(6, 241)
        Me.lblGL50.Name = "lblGL50"
        Me.lblGL50.Size = New System.Drawing.Size(19, 13)
        Me.lblGL50.TabIndex = 33
        Me.lblGL50.Text = "50"
        '
        'lblGL20
        '
        Me.lblGL20.AutoSize = True
        Me.lblGL20.Location = New System.Drawing.Point(6, 374)
        Me.lblGL20.Name = "lblGL20"
        Me.lblGL20.Size = New System.Drawing.Size(19, 13)
        Me.lblGL20.TabIndex = 28
        Me.lblGL20.Text = "20"
        '
        'lblGL40
        '
        Me.lblGL40.AutoSize = True
        Me.lblGL40.Location = New System.Drawing.Point(6, 284)
        Me.lblGL40.Name = "lblGL40"
        Me.lblGL40.Size = New System.Drawing.Size(19, 13)
        Me.lblGL40.TabIndex = 35
        Me.lblGL40.Text = "40"
        '
        'lblGL10
        '
        Me.lblGL10.AutoSize = True
        Me.lblGL10.Location = New System.Drawing.Point(6, 418)
        Me.lblGL10.Name = "lblGL10"
        Me.lblGL10.Size = New System.Drawing.Size(19, 13)
        Me.lblGL10.TabIndex = 32
        Me.lblGL10.Text = "10"
        '
        'lblGL09
        '
        Me.lblGL09.AutoSize = True
        Me.lblGL09.Location = New System.Drawing.Point(345, 477)
        Me.lblGL09.Name = "lblGL09"
        Me.lblGL09.Size = New System.Drawing.Size(30, 13)
        Me.lblGL09.TabIndex = 31
        Me.lblGL09.Text = "9 am"
        '
        'lblGL15
        '
        Me.lblGL15.AutoSize = True
        Me.lblGL15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGL15.Location = New System.Drawing.Point(7, 477)
        Me.lblGL15.Name = "lblGL15"
        Me.lblGL15.Size = New System.Drawing.Size(30, 13)
        Me.lblGL15.TabIndex = 29
        Me.lblGL15.Text = "3 pm"
        '
        'pnlOmtrek
        '
        Me.pnlOmtrek.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOmtrek.Controls.Add(Me.pnlLicht4)
        Me.pnlOmtrek.Controls.Add(Me.pnlLicht5)
        Me.pnlOmtrek.Controls.Add(Me.pnlLicht3)
        Me.pnlOmtrek.Controls.Add(Me.pnlDim5)
        Me.pnlOmtrek.Controls.Add(Me.pnlLicht2)
        Me.pnlOmtrek.Controls.Add(Me.pnlLicht1)
        Me.pnlOmtrek.Controls.Add(Me.pnlDim4)
        Me.pnlOmtrek.Controls.Add(Me.pnlDim3)
        Me.pnlOmtrek.Controls.Add(Me.pnlDim2)
        Me.pnlOmtrek.Controls.Add(Me.pnlDim1)
        Me.pnlOmtrek.Location = New System.Drawing.Point(34, 29)
        Me.pnlOmtrek.Name = "pnlOmtrek"
        Me.pnlOmtrek.Size = New System.Drawing.Size(395, 199)
        Me.pnlOmtrek.TabIndex = 28
        '
        'pnlLicht4
        '
        Me.pnlLicht4.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(9, Byte), Integer))
        Me.pnlLicht4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLicht4.Location = New System.Drawing.Point(245, 104)
        Me.pnlLicht4.Name = "pnlLicht4"
        Me.pnlLicht4.Size = New System.Drawing.Size(72, 79)
        Me.pnlLicht4.TabIndex = 26
        '
        'pnlLicht5
        '
        Me.pnlLicht5.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(9, Byte), Integer))
        Me.pnlLicht5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLicht5.Location = New System.Drawing.Point(323, 104)
        Me.pnlLicht5.Name = "pnlLicht5"
        Me.pnlLicht5.Size = New System.Drawing.Size(72, 79)
        Me.pnlLicht5.TabIndex = 27
        '
        'pnlLicht3
        '
        Me.pnlLicht3.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(9, Byte), Integer))
        Me.pnlLicht3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLicht3.Location = New System.Drawing.Point(167, 104)
        Me.pnlLicht3.Name = "pnlLicht3"
        Me.pnlLicht3.Size = New System.Drawing.Size(72, 79)
        Me.pnlLicht3.TabIndex = 25
        '
        'pnlDim5
        '
        Me.pnlDim5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.pnlDim5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDim5.Location = New System.Drawing.Point(323, 8)
        Me.pnlDim5.Name = "pnlDim5"
        Me.pnlDim5.Size = New System.Drawing.Size(72, 79)
        Me.pnlDim5.TabIndex = 22
        '
        'pnlLicht2
        '
        Me.pnlLicht2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(9, Byte), Integer))
        Me.pnlLicht2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLicht2.Location = New System.Drawing.Point(86, 104)
        Me.pnlLicht2.Name = "pnlLicht2"
        Me.pnlLicht2.Size = New System.Drawing.Size(72, 79)
        Me.pnlLicht2.TabIndex = 24
        '
        'pnlLicht1
        '
        Me.pnlLicht1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(9, Byte), Integer))
        Me.pnlLicht1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLicht1.Location = New System.Drawing.Point(8, 104)
        Me.pnlLicht1.Name = "pnlLicht1"
        Me.pnlLicht1.Size = New System.Drawing.Size(72, 79)
        Me.pnlLicht1.TabIndex = 23
        '
        'pnlDim4
        '
        Me.pnlDim4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.pnlDim4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDim4.Location = New System.Drawing.Point(245, 8)
        Me.pnlDim4.Name = "pnlDim4"
        Me.pnlDim4.Size = New System.Drawing.Size(72, 79)
        Me.pnlDim4.TabIndex = 21
        '
        'pnlDim3
        '
        Me.pnlDim3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.pnlDim3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDim3.Location = New System.Drawing.Point(167, 8)
        Me.pnlDim3.Name = "pnlDim3"
        Me.pnlDim3.Size = New System.Drawing.Size(72, 79)
        Me.pnlDim3.TabIndex = 20
        '
        'pnlDim2
        '
        Me.pnlDim2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.pnlDim2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDim2.Location = New System.Drawing.Point(86, 8)
        Me.pnlDim2.Name = "pnlDim2"
        Me.pnlDim2.Size = New System.Drawing.Size(72, 79)
        Me.pnlDim2.TabIndex = 19
        '
        'pnlDim1
        '
        Me.pnlDim1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.pnlDim1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDim1.Location = New System.Drawing.Point(8, 8)
        Me.pnlDim1.Name = "pnlDim1"
        Me.pnlDim1.Size = New System.Drawing.Size(72, 79)
        Me.pnlDim1.TabIndex = 18
        '
        'grpLichtNiveau2
        '
        Me.grpLichtNiveau2.Controls.Add(Me.txtStopTijd2)
        Me.grpLichtNiveau2.Controls.Add(Me.txtPercentage2)
        Me.grpLichtNiveau2.Controls.Add(Me.txtStartTijd2)
        Me.grpLichtNiveau2.Controls.Add(Me.Label9)
        Me.grpLichtNiveau2.Controls.Add(Me.lblStop_2)
        Me.grpLichtNiveau2.Controls.Add(Me.lblPercentage_2)
        Me.grpLichtNiveau2.Controls.Add(Me.lblStart_2)
        Me.grpLichtNiveau2.Controls.Add(Me.Label10)
        Me.grpLichtNiveau2.Controls.Add(Me.Label11)
        Me.grpLichtNiveau2.Controls.Add(Me.trbTijd2)
        Me.grpLichtNiveau2.Controls.Add(Me.trbNiveau2)
        Me.grpLichtNiveau2.Location = New System.Drawing.Point(13, 245)
        Me.grpLichtNiveau2.Name = "grpLichtNiveau2"
        Me.grpLichtNiveau2.Size = New System.Drawing.Size(467, 70)
        Me.grpLichtNiveau2.TabIndex = 8
        Me.grpLichtNiveau2.TabStop = False
        Me.grpLichtNiveau2.Text = "Adjust Time 2"
        '
        'txtStopTijd2
        '
        Me.txtStopTijd2.AutoSize = True
        Me.txtStopTijd2.Location = New System.Drawing.Point(375, 36)
        Me.txtStopTijd2.Name = "txtStopTijd2"
        Me.txtStopTijd2.Size = New System.Drawing.Size(47, 13)
        Me.txtStopTijd2.TabIndex = 26
        Me.txtStopTijd2.Text = "3:00 PM"
        '
        'txtPercentage2
        '
        Me.txtPercentage2.AutoSize = True
        Me.txtPercentage2.Location = New System.Drawing.Point(186, 86)
        Me.txtPercentage2.Name = "txtPercentage2"
        Me.txtPercentage2.Size = New System.Drawing.Size(19, 13)
        Me.txtPercentage2.TabIndex = 24
        Me.txtPercentage2.Text = "50"
        Me.txtPercentage2.Visible = False
        '
        'txtStartTijd2
        '
        Me.txtStartTijd2.AutoSize = True
        Me.txtStartTijd2.Location = New System.Drawing.Point(211, 3)
        Me.txtStartTijd2.Name = "txtStartTijd2"
        Me.txtStartTijd2.Size = New System.Drawing.Size(47, 13)
        Me.txtStartTijd2.TabIndex = 25
        Me.txtStartTijd2.Text = "3:00 PM"
        Me.txtStartTijd2.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(150, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "12:00 AM"
        '
        'lblStop_2
        '
        Me.lblStop_2.AutoSize = True
        Me.lblStop_2.Location = New System.Drawing.Point(350, 14)
        Me.lblStop_2.Name = "lblStop_2"
        Me.lblStop_2.Size = New System.Drawing.Size(72, 13)
        Me.lblStop_2.TabIndex = 24
        Me.lblStop_2.Text = "Stop Dimming"
        '
        'lblPercentage_2
        '
        Me.lblPercentage_2.AutoSize = True
        Me.lblPercentage_2.Location = New System.Drawing.Point(209, 86)
        Me.lblPercentage_2.Name = "lblPercentage_2"
        Me.lblPercentage_2.Size = New System.Drawing.Size(15, 13)
        Me.lblPercentage_2.TabIndex = 23
        Me.lblPercentage_2.Text = "%"
        Me.lblPercentage_2.Visible = False
        '
        'lblStart_2
        '
        Me.lblStart_2.AutoSize = True
        Me.lblStart_2.Location = New System.Drawing.Point(140, 3)
        Me.lblStart_2.Name = "lblStart_2"
        Me.lblStart_2.Size = New System.Drawing.Size(65, 13)
        Me.lblStart_2.TabIndex = 23
        Me.lblStart_2.Text = "Start Tijdstip"
        Me.lblStart_2.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(304, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "10:00 AM"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "3:00 PM"
        '
        'trbTijd2
        '
        Me.trbTijd2.Location = New System.Drawing.Point(10, 15)
        Me.trbTijd2.Maximum = 76
        Me.trbTijd2.Name = "trbTijd2"
        Me.trbTijd2.Size = New System.Drawing.Size(332, 42)
        Me.trbTijd2.TabIndex = 7
        '
        'trbNiveau2
        '
        Me.trbNiveau2.LargeChange = 2
        Me.trbNiveau2.Location = New System.Drawing.Point(26, 57)
        Me.trbNiveau2.Maximum = 20
        Me.trbNiveau2.Name = "trbNiveau2"
        Me.trbNiveau2.Size = New System.Drawing.Size(352, 42)
        Me.trbNiveau2.TabIndex = 6
        Me.trbNiveau2.Value = 10
        Me.trbNiveau2.Visible = False
        '
        'grpLichtNiveau1
        '
        Me.grpLichtNiveau1.Controls.Add(Me.txtStopTijd1)
        Me.grpLichtNiveau1.Controls.Add(Me.txtStartTijd1)
        Me.grpLichtNiveau1.Controls.Add(Me.txtPercentage1)
        Me.grpLichtNiveau1.Controls.Add(Me.lblLN1Text7)
        Me.grpLichtNiveau1.Controls.Add(Me.lblLN1Text8)
        Me.grpLichtNiveau1.Controls.Add(Me.lblStop_1)
        Me.grpLichtNiveau1.Controls.Add(Me.lblLN1Text6)
        Me.grpLichtNiveau1.Controls.Add(Me.lblPercentage_1)
        Me.grpLichtNiveau1.Controls.Add(Me.trbTijd1)
        Me.grpLichtNiveau1.Controls.Add(Me.lblStart_1)
        Me.grpLichtNiveau1.Controls.Add(Me.trbNiveau1)
        Me.grpLichtNiveau1.Location = New System.Drawing.Point(12, 176)
        Me.grpLichtNiveau1.Name = "grpLichtNiveau1"
        Me.grpLichtNiveau1.Size = New System.Drawing.Size(468, 70)
        Me.grpLichtNiveau1.TabIndex = 7
        Me.grpLichtNiveau1.TabStop = False
        Me.grpLichtNiveau1.Text = "Adjust Time 1"
        '
        'txtStopTijd1
        '
        Me.txtStopTijd1.AutoSize = True
        Me.txtStopTijd1.Location = New System.Drawing.Point(375, 36)
        Me.txtStopTijd1.Name = "txtStopTijd1"
        Me.txtStopTijd1.Size = New System.Drawing.Size(47, 13)
        Me.txtStopTijd1.TabIndex = 22
        Me.txtStopTijd1.Text = "3:00 PM"
        '
        'txtStartTijd1
        '
        Me.txtStartTijd1.AutoSize = True
        Me.txtStartTijd1.Location = New System.Drawing.Point(212, 3)
        Me.txtStartTijd1.Name = "txtStartTijd1"
        Me.txtStartTijd1.Size = New System.Drawing.Size(47, 13)
        Me.txtStartTijd1.TabIndex = 21
        Me.txtStartTijd1.Text = "3:00 PM"
        Me.txtStartTijd1.Visible = False
        '
        'txtPercentage1
        '
        Me.txtPercentage1.AutoSize = True
        Me.txtPercentage1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPercentage1.Location = New System.Drawing.Point(186, 85)
        Me.txtPercentage1.Name = "txtPercentage1"
        Me.txtPercentage1.Size = New System.Drawing.Size(25, 13)
        Me.txtPercentage1.TabIndex = 20
        Me.txtPercentage1.Text = "100"
        Me.txtPercentage1.Visible = False
        '
        'lblLN1Text7
        '
        Me.lblLN1Text7.AutoSize = True
        Me.lblLN1Text7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLN1Text7.Location = New System.Drawing.Point(151, 44)
        Me.lblLN1Text7.Name = "lblLN1Text7"
        Me.lblLN1Text7.Size = New System.Drawing.Size(53, 13)
        Me.lblLN1Text7.TabIndex = 19
        Me.lblLN1Text7.Text = "12:00 AM"
        '
        'lblLN1Text8
        '
        Me.lblLN1Text8.AutoSize = True
        Me.lblLN1Text8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLN1Text8.Location = New System.Drawing.Point(306, 44)
        Me.lblLN1Text8.Name = "lblLN1Text8"
        Me.lblLN1Text8.Size = New System.Drawing.Size(53, 13)
        Me.lblLN1Text8.TabIndex = 18
        Me.lblLN1Text8.Text = "10:00 AM"
        '
        'lblStop_1
        '
        Me.lblStop_1.AutoSize = True
        Me.lblStop_1.Location = New System.Drawing.Point(350, 15)
        Me.lblStop_1.Name = "lblStop_1"
        Me.lblStop_1.Size = New System.Drawing.Size(72, 13)
        Me.lblStop_1.TabIndex = 16
        Me.lblStop_1.Text = "Start Dimming"
        '
        'lblLN1Text6
        '
        Me.lblLN1Text6.AutoSize = True
        Me.lblLN1Text6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLN1Text6.Location = New System.Drawing.Point(8, 44)
        Me.lblLN1Text6.Name = "lblLN1Text6"
        Me.lblLN1Text6.Size = New System.Drawing.Size(47, 13)
        Me.lblLN1Text6.TabIndex = 17
        Me.lblLN1Text6.Text = "3:00 PM"
        '
        'lblPercentage_1
        '
        Me.lblPercentage_1.AutoSize = True
        Me.lblPercentage_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPercentage_1.Location = New System.Drawing.Point(208, 85)
        Me.lblPercentage_1.Name = "lblPercentage_1"
        Me.lblPercentage_1.Size = New System.Drawing.Size(15, 13)
        Me.lblPercentage_1.TabIndex = 9
        Me.lblPercentage_1.Text = "%"
        Me.lblPercentage_1.Visible = False
        '
        'trbTijd1
        '
        Me.trbTijd1.Location = New System.Drawing.Point(11, 15)
        Me.trbTijd1.Maximum = 76
        Me.trbTijd1.Name = "trbTijd1"
        Me.trbTijd1.Size = New System.Drawing.Size(332, 42)
        Me.trbTijd1.TabIndex = 7
        '
        'lblStart_1
        '
        Me.lblStart_1.AutoSize = True
        Me.lblStart_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStart_1.Location = New System.Drawing.Point(141, 3)
        Me.lblStart_1.Name = "lblStart_1"
        Me.lblStart_1.Size = New System.Drawing.Size(65, 13)
        Me.lblStart_1.TabIndex = 13
        Me.lblStart_1.Text = "Start Tijdstip"
        Me.lblStart_1.Visible = False
        '
        'trbNiveau1
        '
        Me.trbNiveau1.LargeChange = 2
        Me.trbNiveau1.Location = New System.Drawing.Point(16, 57)
        Me.trbNiveau1.Maximum = 20
        Me.trbNiveau1.Name = "trbNiveau1"
        Me.trbNiveau1.Size = New System.Drawing.Size(352, 42)
        Me.trbNiveau1.TabIndex = 6
        Me.trbNiveau1.Value = 20
        Me.trbNiveau1.Visible = False
        '
        'grpLampSelectie
        '
        Me.grpLampSelectie.Controls.Add(Me.cbReadOnly)
        Me.grpLampSelectie.Controls.Add(Me.cmbCountryList)
        Me.grpLampSelectie.Controls.Add(Me.lblLocatie)
        Me.grpLampSelectie.Controls.Add(Me.cmdSave)
        Me.grpLampSelectie.Controls.Add(Me.cmbMidnightOffset)
        Me.grpLampSelectie.Controls.Add(Me.cmdBrowse)
        Me.grpLampSelectie.Controls.Add(Me.lblDimregime)
        Me.grpLampSelectie.Controls.Add(Me.txtDimregime)
        Me.grpLampSelectie.Controls.Add(Me.lblLamp)
        Me.grpLampSelectie.Controls.Add(Me.cmbLampType)
        Me.grpLampSelectie.Location = New System.Drawing.Point(12, 59)
        Me.grpLampSelectie.Name = "grpLampSelectie"
        Me.grpLampSelectie.Size = New System.Drawing.Size(468, 117)
        Me.grpLampSelectie.TabIndex = 6
        Me.grpLampSelectie.TabStop = False
        Me.grpLampSelectie.Text = "Lamp Selectie"
        '
        'cbReadOnly
        '
        Me.cbReadOnly.AutoSize = True
        Me.cbReadOnly.Location = New System.Drawing.Point(373, 98)
        Me.cbReadOnly.Name = "cbReadOnly"
        Me.cbReadOnly.Size = New System.Drawing.Size(84, 17)
        Me.cbReadOnly.TabIndex = 15
        Me.cbReadOnly.Text = "As read-only"
        Me.cbReadOnly.UseVisualStyleBackColor = True
        '
        'cmbCountryList
        '
        Me.cmbCountryList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCountryList.FormattingEnabled = True
        Me.cmbCountryList.Location = New System.Drawing.Point(124, 49)
        Me.cmbCountryList.Name = "cmbCountryList"
        Me.cmbCountryList.Size = New System.Drawing.Size(100, 21)
        Me.cmbCountryList.TabIndex = 14
        '
        'lblLocatie
        '
        Me.lblLocatie.AutoSize = True
        Me.lblLocatie.Location = New System.Drawing.Point(8, 52)
        Me.lblLocatie.Name = "lblLocatie"
        Me.lblLocatie.Size = New System.Drawing.Size(42, 13)
        Me.lblLocatie.TabIndex = 13
        Me.lblLocatie.Text = "Locatie"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(373, 73)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(82, 25)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmbMidnightOffset
        '
        Me.cmbMidnightOffset.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "SelectedApplicationOffset", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbMidnightOffset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMidnightOffset.FormattingEnabled = True
        Me.cmbMidnightOffset.Location = New System.Drawing.Point(250, 49)
        Me.cmbMidnightOffset.Name = "cmbMidnightOffset"
        Me.cmbMidnightOffset.Size = New System.Drawing.Size(206, 21)
        Me.cmbMidnightOffset.TabIndex = 12
        Me.cmbMidnightOffset.Text = My.MySettings.Default.SelectedApplicationOffset
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(288, 73)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(82, 25)
        Me.cmdBrowse.TabIndex = 8
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'lblDimregime
        '
        Me.lblDimregime.AutoSize = True
        Me.lblDimregime.Location = New System.Drawing.Point(8, 79)
        Me.lblDimregime.Name = "lblDimregime"
        Me.lblDimregime.Size = New System.Drawing.Size(95, 13)
        Me.lblDimregime.TabIndex = 7
        Me.lblDimregime.Text = "Dimming Schedule"
        '
        'txtDimregime
        '
        Me.txtDimregime.Location = New System.Drawing.Point(124, 76)
        Me.txtDimregime.MaxLength = 16
        Me.txtDimregime.Name = "txtDimregime"
        Me.txtDimregime.Size = New System.Drawing.Size(158, 20)
        Me.txtDimregime.TabIndex = 6
        '
        'lblLamp
        '
        Me.lblLamp.AutoSize = True
        Me.lblLamp.Location = New System.Drawing.Point(8, 26)
        Me.lblLamp.Name = "lblLamp"
        Me.lblLamp.Size = New System.Drawing.Size(72, 13)
        Me.lblLamp.TabIndex = 5
        Me.lblLamp.Text = "Lamp selectie"
        '
        'cmbLampType
        '
        Me.cmbLampType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLampType.FormattingEnabled = True
        Me.cmbLampType.Location = New System.Drawing.Point(124, 22)
        Me.cmbLampType.Name = "cmbLampType"
        Me.cmbLampType.Size = New System.Drawing.Size(332, 21)
        Me.cmbLampType.TabIndex = 4
        '
        'ofdSelectFile
        '
        '
        'timUsbProgramming
        '
        Me.timUsbProgramming.Interval = 300
        '
        'USBDetection
        '
        Me.USBDetection.Interval = 1000
        '
        'frmChronosense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(951, 549)
        Me.Controls.Add(Me.grpInstellingen)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(959, 576)
        Me.Name = "frmChronosense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Chronosense"
        Me.grpInstellingen.ResumeLayout(False)
        Me.grpInstellingen.PerformLayout()
        Me.grpSpecialCmd.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpTaal.ResumeLayout(False)
        Me.grpTaal.PerformLayout()
        CType(Me.pbxGangProgrammingState, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBesparing.ResumeLayout(False)
        Me.grpBesparing.PerformLayout()
        Me.grpGrafiek.ResumeLayout(False)
        Me.grpGrafiek.PerformLayout()
        Me.grpLichtNiveau3.ResumeLayout(False)
        Me.grpLichtNiveau3.PerformLayout()
        CType(Me.trbTijd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbNiveau3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxDranovex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLichtNiveau5.ResumeLayout(False)
        Me.grpLichtNiveau5.PerformLayout()
        CType(Me.trbNiveau5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLichtNiveau4.ResumeLayout(False)
        Me.grpLichtNiveau4.PerformLayout()
        CType(Me.trbTijd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbNiveau4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOmtrek.ResumeLayout(False)
        Me.grpLichtNiveau2.ResumeLayout(False)
        Me.grpLichtNiveau2.PerformLayout()
        CType(Me.trbTijd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbNiveau2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLichtNiveau1.ResumeLayout(False)
        Me.grpLichtNiveau1.PerformLayout()
        CType(Me.trbTijd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbNiveau1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLampSelectie.ResumeLayout(False)
        Me.grpLampSelectie.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
