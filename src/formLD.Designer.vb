Partial Class formLD
    Inherits System.Windows.Forms.Form

    Friend WithEvents rtfSave As System.Windows.Forms.RichTextBox
    Friend WithEvents tmrChecks As System.Windows.Forms.Timer
    Friend WithEvents imgPause As System.Windows.Forms.PictureBox
    Friend WithEvents imgForward As System.Windows.Forms.PictureBox
    Friend WithEvents imgBack As System.Windows.Forms.PictureBox
    Friend WithEvents lstCyclesData As System.Windows.Forms.ListView
    Friend WithEvents frmAbout As System.Windows.Forms.GroupBox
    Friend WithEvents lstCycles As System.Windows.Forms.ListView
    Friend WithEvents rtfMerlin As System.Windows.Forms.RichTextBox
    Friend WithEvents imgStop As System.Windows.Forms.PictureBox
    Friend WithEvents imgPlay As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents rtfSearch As System.Windows.Forms.RichTextBox
    Friend WithEvents txtDreamTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblDreamTitle As System.Windows.Forms.Label
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents trvDreams As System.Windows.Forms.TreeView
    Friend WithEvents rtfDreams As System.Windows.Forms.RichTextBox
    Friend WithEvents lnPos As System.Windows.Forms.Label
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents lnBL1 As System.Windows.Forms.Label
    Friend WithEvents lnBL2 As System.Windows.Forms.Label
    Friend WithEvents lnBT1 As System.Windows.Forms.Label
    Friend WithEvents frmSettingsHeader As System.Windows.Forms.GroupBox
    Friend WithEvents lnBT2 As System.Windows.Forms.Label
    Friend WithEvents lnBT3 As System.Windows.Forms.Label
    Friend WithEvents lnBR3 As System.Windows.Forms.Label
    Friend WithEvents lnBR2 As System.Windows.Forms.Label
    Friend WithEvents imgDf As System.Windows.Forms.PictureBox
    Friend WithEvents lnBR1 As System.Windows.Forms.Label
    Friend WithEvents lnBB3 As System.Windows.Forms.Label
    Friend WithEvents lnBB2 As System.Windows.Forms.Label
    Friend WithEvents tmrCompare As System.Windows.Forms.Timer
    Friend WithEvents lnBB1 As System.Windows.Forms.Label
    Friend WithEvents cmbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents imgMerlinHouse As System.Windows.Forms.PictureBox
    Friend WithEvents imgExitCompare As System.Windows.Forms.PictureBox
    Friend WithEvents frmLucid As System.Windows.Forms.GroupBox
    Friend WithEvents lblLessons As System.Windows.Forms.Label
    Friend WithEvents imgLessons As System.Windows.Forms.PictureBox
    Friend WithEvents imgCycles As System.Windows.Forms.PictureBox
    Friend WithEvents chkChecks As System.Windows.Forms.CheckBox
    Friend WithEvents lstV As System.Windows.Forms.ListView
    Friend WithEvents imgMeditation As System.Windows.Forms.PictureBox
    Friend WithEvents imgIncubation As System.Windows.Forms.PictureBox
    Friend WithEvents imgChecks As System.Windows.Forms.PictureBox
    Friend WithEvents lnPos2 As System.Windows.Forms.Label
    Friend WithEvents trvCompare As System.Windows.Forms.TreeView
    Friend WithEvents lblLucidity As System.Windows.Forms.Label

    'Required by the Windows Form Designer. Every declared control is created, named and placed here.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.lblLogo = New System.Windows.Forms.Label()
        Me.imgMin = New System.Windows.Forms.PictureBox()
        Me.imgMax = New System.Windows.Forms.PictureBox()
        Me.imgExit = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lnBL1 = New System.Windows.Forms.Label()
        Me.lnBL2 = New System.Windows.Forms.Label()
        Me.lnBL3 = New System.Windows.Forms.Label()
        Me.lnBR1 = New System.Windows.Forms.Label()
        Me.lnBR2 = New System.Windows.Forms.Label()
        Me.lnBR3 = New System.Windows.Forms.Label()
        Me.lnBT1 = New System.Windows.Forms.Label()
        Me.lnBT2 = New System.Windows.Forms.Label()
        Me.lnBT3 = New System.Windows.Forms.Label()
        Me.lnBB1 = New System.Windows.Forms.Label()
        Me.lnBB2 = New System.Windows.Forms.Label()
        Me.lnBB3 = New System.Windows.Forms.Label()
        Me.imgExitGraph = New System.Windows.Forms.PictureBox()
        Me.cmbGraph = New System.Windows.Forms.ComboBox()
        Me.imgExitCompare = New System.Windows.Forms.PictureBox()
        Me.frmCycles = New System.Windows.Forms.GroupBox()
        Me.txtDay = New System.Windows.Forms.TextBox()
        Me.txtSleep = New System.Windows.Forms.TextBox()
        Me.txtREM1 = New System.Windows.Forms.TextBox()
        Me.txtREM2 = New System.Windows.Forms.TextBox()
        Me.txtREM3 = New System.Windows.Forms.TextBox()
        Me.txtREM4 = New System.Windows.Forms.TextBox()
        Me.txtREM5 = New System.Windows.Forms.TextBox()
        Me.txtREM6 = New System.Windows.Forms.TextBox()
        Me.txtREM7 = New System.Windows.Forms.TextBox()
        Me.txtREM8 = New System.Windows.Forms.TextBox()
        Me.txtWake = New System.Windows.Forms.TextBox()
        Me.imgCalculate = New System.Windows.Forms.PictureBox()
        Me.cmbSleep = New System.Windows.Forms.ComboBox()
        Me.cmbREM1 = New System.Windows.Forms.ComboBox()
        Me.cmbREM2 = New System.Windows.Forms.ComboBox()
        Me.cmbREM3 = New System.Windows.Forms.ComboBox()
        Me.cmbREM4 = New System.Windows.Forms.ComboBox()
        Me.cmbREM5 = New System.Windows.Forms.ComboBox()
        Me.cmbREM6 = New System.Windows.Forms.ComboBox()
        Me.cmbREM7 = New System.Windows.Forms.ComboBox()
        Me.cmbREM8 = New System.Windows.Forms.ComboBox()
        Me.cmbWake = New System.Windows.Forms.ComboBox()
        Me.frmCompare = New System.Windows.Forms.GroupBox()
        Me.lstV = New System.Windows.Forms.ListView()
        Me.trvCompare = New System.Windows.Forms.TreeView()
        Me.lstCompare = New System.Windows.Forms.ListBox()
        Me.frmAbout = New System.Windows.Forms.GroupBox()
        Me.imgDf = New System.Windows.Forms.PictureBox()
        Me.frmSettingsHeader = New System.Windows.Forms.GroupBox()
        Me.frmLucid = New System.Windows.Forms.GroupBox()
        Me.imgLucidity = New System.Windows.Forms.PictureBox()
        Me.lblLucidity = New System.Windows.Forms.Label()
        Me.imgCycles = New System.Windows.Forms.PictureBox()
        Me.lblCycles = New System.Windows.Forms.Label()
        Me.imgChecks = New System.Windows.Forms.PictureBox()
        Me.lblChecks = New System.Windows.Forms.Label()
        Me.imgIncubation = New System.Windows.Forms.PictureBox()
        Me.lblIncubation = New System.Windows.Forms.Label()
        Me.imgMeditation = New System.Windows.Forms.PictureBox()
        Me.lblMeditation = New System.Windows.Forms.Label()
        Me.imgLessons = New System.Windows.Forms.PictureBox()
        Me.lblLessons = New System.Windows.Forms.Label()
        Me.lnPos2 = New System.Windows.Forms.Label()
        Me.frmSettings = New System.Windows.Forms.GroupBox()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.cmbLanguages = New System.Windows.Forms.ComboBox()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.cmbDreamScapes = New System.Windows.Forms.ComboBox()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.cmbMerlin = New System.Windows.Forms.ComboBox()
        Me.imgMerlin = New System.Windows.Forms.PictureBox()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.cmbMerlinDo = New System.Windows.Forms.ComboBox()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.txtOpacity = New System.Windows.Forms.TextBox()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.txtRCI = New System.Windows.Forms.TextBox()
        Me.chkChecks = New System.Windows.Forms.CheckBox()
        Me.frmLeft = New System.Windows.Forms.GroupBox()
        Me.imgCut = New System.Windows.Forms.PictureBox()
        Me.imgCopy = New System.Windows.Forms.PictureBox()
        Me.imgPaste = New System.Windows.Forms.PictureBox()
        Me.imgUndo = New System.Windows.Forms.PictureBox()
        Me.imgSearch = New System.Windows.Forms.PictureBox()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.cmbSearch = New System.Windows.Forms.ComboBox()
        Me.imgGraph = New System.Windows.Forms.PictureBox()
        Me.lblGraph = New System.Windows.Forms.Label()
        Me.imgCompare = New System.Windows.Forms.PictureBox()
        Me.lblCompare = New System.Windows.Forms.Label()
        Me.frmHeader = New System.Windows.Forms.GroupBox()
        Me.imgDreams = New System.Windows.Forms.PictureBox()
        Me.lblDreams = New System.Windows.Forms.Label()
        Me.imgCharacters = New System.Windows.Forms.PictureBox()
        Me.lblCharacters = New System.Windows.Forms.Label()
        Me.imgThemes = New System.Windows.Forms.PictureBox()
        Me.lblThemes = New System.Windows.Forms.Label()
        Me.imgAnchors = New System.Windows.Forms.PictureBox()
        Me.lblAnchors = New System.Windows.Forms.Label()
        Me.imgLocations = New System.Windows.Forms.PictureBox()
        Me.lblLocations = New System.Windows.Forms.Label()
        Me.imgObjects = New System.Windows.Forms.PictureBox()
        Me.lblObjects = New System.Windows.Forms.Label()
        Me.imgLucid = New System.Windows.Forms.PictureBox()
        Me.lblLucid = New System.Windows.Forms.Label()
        Me.imgSettings = New System.Windows.Forms.PictureBox()
        Me.lblSettings = New System.Windows.Forms.Label()
        Me.imgAbout = New System.Windows.Forms.PictureBox()
        Me.lblAbout = New System.Windows.Forms.Label()
        Me.lnPos = New System.Windows.Forms.Label()
        Me.imgNew = New System.Windows.Forms.PictureBox()
        Me.lblNew = New System.Windows.Forms.Label()
        Me.imgSave = New System.Windows.Forms.PictureBox()
        Me.lblSave = New System.Windows.Forms.Label()
        Me.imgMerlinHouse = New System.Windows.Forms.PictureBox()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.frmDreams = New System.Windows.Forms.GroupBox()
        Me.trvDreams = New CheckBoxTreeView()
        Me.ln4 = New System.Windows.Forms.Label()
        Me.lblDreamTitle = New System.Windows.Forms.Label()
        Me.txtDreamTitle = New FocusPassingTextBox()
        Me.imgBack = New System.Windows.Forms.PictureBox()
        Me.imgPlay = New System.Windows.Forms.PictureBox()
        Me.imgPause = New System.Windows.Forms.PictureBox()
        Me.imgStop = New System.Windows.Forms.PictureBox()
        Me.imgForward = New System.Windows.Forms.PictureBox()
        Me.lstCycles = New System.Windows.Forms.ListView()
        Me.Graph = New AxMSChart20Lib.AxMSChart()
        Me.rtfDreams = New System.Windows.Forms.RichTextBox()
        Me.imgDelete = New System.Windows.Forms.PictureBox()
        Me.lstSort = New System.Windows.Forms.ListBox()
        Me.rtfSave = New System.Windows.Forms.RichTextBox()
        Me.rtfMerlin = New System.Windows.Forms.RichTextBox()
        Me.rtfSearch = New System.Windows.Forms.RichTextBox()
        Me.lstCyclesData = New System.Windows.Forms.ListView()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Agent = New AxAgentObjects.AxAgent()
        Me.tmrLoad = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLD = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMerlin = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCompare = New System.Windows.Forms.Timer(Me.components)
        Me.tmrChecks = New System.Windows.Forms.Timer(Me.components)
        Me.tskIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.imgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.frmCycles.SuspendLayout()
        Me.frmCompare.SuspendLayout()
        Me.frmAbout.SuspendLayout()
        Me.frmSettingsHeader.SuspendLayout()
        Me.frmLucid.SuspendLayout()
        Me.frmSettings.SuspendLayout()
        Me.frmLeft.SuspendLayout()
        Me.frmHeader.SuspendLayout()
        Me.frmDreams.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgLogo
        '
        Me.imgLogo.Location = New System.Drawing.Point(0, 0)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(800, 600)
        Me.imgLogo.BackColor = System.Drawing.Color.MidnightBlue
        Me.imgLogo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLogo.Controls.Add(Me.lblLogo)
        '
        'lblLogo
        '
        Me.lblLogo.Location = New System.Drawing.Point(450, 225)
        Me.lblLogo.Name = "lblLogo"
        Me.lblLogo.Size = New System.Drawing.Size(0, 150)
        Me.lblLogo.BackColor = System.Drawing.Color.Transparent
        Me.lblLogo.ForeColor = System.Drawing.Color.White
        Me.lblLogo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgMin
        '
        Me.imgMin.Location = New System.Drawing.Point(735, 5)
        Me.imgMin.Name = "imgMin"
        Me.imgMin.Size = New System.Drawing.Size(20, 20)
        Me.imgMin.BackColor = System.Drawing.Color.SlateGray
        Me.imgMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgMin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgMax
        '
        Me.imgMax.Location = New System.Drawing.Point(755, 5)
        Me.imgMax.Name = "imgMax"
        Me.imgMax.Size = New System.Drawing.Size(20, 20)
        Me.imgMax.BackColor = System.Drawing.Color.SlateGray
        Me.imgMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgExit
        '
        Me.imgExit.Location = New System.Drawing.Point(775, 5)
        Me.imgExit.Name = "imgExit"
        Me.imgExit.Size = New System.Drawing.Size(20, 20)
        Me.imgExit.BackColor = System.Drawing.Color.SlateGray
        Me.imgExit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(5, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(770, 20)
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.Text = "Liquid Dream II"
        '
        'lnBL1
        '
        Me.lnBL1.Location = New System.Drawing.Point(0, 0)
        Me.lnBL1.Name = "lnBL1"
        Me.lnBL1.Size = New System.Drawing.Size(1, 600)
        '
        'lnBL2
        '
        Me.lnBL2.Location = New System.Drawing.Point(1, 1)
        Me.lnBL2.Name = "lnBL2"
        Me.lnBL2.Size = New System.Drawing.Size(1, 598)
        '
        'lnBL3
        '
        Me.lnBL3.Location = New System.Drawing.Point(2, 2)
        Me.lnBL3.Name = "lnBL3"
        Me.lnBL3.Size = New System.Drawing.Size(1, 596)
        '
        'lnBR1
        '
        Me.lnBR1.Location = New System.Drawing.Point(799, 0)
        Me.lnBR1.Name = "lnBR1"
        Me.lnBR1.Size = New System.Drawing.Size(1, 600)
        '
        'lnBR2
        '
        Me.lnBR2.Location = New System.Drawing.Point(798, 1)
        Me.lnBR2.Name = "lnBR2"
        Me.lnBR2.Size = New System.Drawing.Size(1, 598)
        '
        'lnBR3
        '
        Me.lnBR3.Location = New System.Drawing.Point(797, 2)
        Me.lnBR3.Name = "lnBR3"
        Me.lnBR3.Size = New System.Drawing.Size(1, 596)
        '
        'lnBT1
        '
        Me.lnBT1.Location = New System.Drawing.Point(0, 0)
        Me.lnBT1.Name = "lnBT1"
        Me.lnBT1.Size = New System.Drawing.Size(800, 1)
        '
        'lnBT2
        '
        Me.lnBT2.Location = New System.Drawing.Point(1, 1)
        Me.lnBT2.Name = "lnBT2"
        Me.lnBT2.Size = New System.Drawing.Size(798, 1)
        '
        'lnBT3
        '
        Me.lnBT3.Location = New System.Drawing.Point(2, 2)
        Me.lnBT3.Name = "lnBT3"
        Me.lnBT3.Size = New System.Drawing.Size(796, 1)
        '
        'lnBB1
        '
        Me.lnBB1.Location = New System.Drawing.Point(0, 599)
        Me.lnBB1.Name = "lnBB1"
        Me.lnBB1.Size = New System.Drawing.Size(800, 1)
        '
        'lnBB2
        '
        Me.lnBB2.Location = New System.Drawing.Point(1, 598)
        Me.lnBB2.Name = "lnBB2"
        Me.lnBB2.Size = New System.Drawing.Size(798, 1)
        '
        'lnBB3
        '
        Me.lnBB3.Location = New System.Drawing.Point(2, 597)
        Me.lnBB3.Name = "lnBB3"
        Me.lnBB3.Size = New System.Drawing.Size(796, 1)
        '
        'imgExitGraph
        '
        Me.imgExitGraph.Location = New System.Drawing.Point(755, 160)
        Me.imgExitGraph.Name = "imgExitGraph"
        Me.imgExitGraph.Size = New System.Drawing.Size(20, 20)
        Me.imgExitGraph.BackColor = System.Drawing.Color.SlateGray
        Me.imgExitGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgExitGraph.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgExitGraph.Visible = False
        '
        'cmbGraph
        '
        Me.cmbGraph.Location = New System.Drawing.Point(680, 184)
        Me.cmbGraph.Name = "cmbGraph"
        Me.cmbGraph.Size = New System.Drawing.Size(100, 21)
        Me.cmbGraph.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGraph.Visible = False
        '
        'imgExitCompare
        '
        Me.imgExitCompare.Location = New System.Drawing.Point(755, 160)
        Me.imgExitCompare.Name = "imgExitCompare"
        Me.imgExitCompare.Size = New System.Drawing.Size(20, 20)
        Me.imgExitCompare.BackColor = System.Drawing.Color.SlateGray
        Me.imgExitCompare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgExitCompare.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgExitCompare.Visible = False
        '
        'frmCycles
        '
        Me.frmCycles.Location = New System.Drawing.Point(215, 150)
        Me.frmCycles.Name = "frmCycles"
        Me.frmCycles.Size = New System.Drawing.Size(575, 64)
        Me.frmCycles.Visible = False
        Me.frmCycles.Controls.Add(Me.txtDay)
        Me.frmCycles.Controls.Add(Me.txtSleep)
        Me.frmCycles.Controls.Add(Me.txtREM1)
        Me.frmCycles.Controls.Add(Me.txtREM2)
        Me.frmCycles.Controls.Add(Me.txtREM3)
        Me.frmCycles.Controls.Add(Me.txtREM4)
        Me.frmCycles.Controls.Add(Me.txtREM5)
        Me.frmCycles.Controls.Add(Me.txtREM6)
        Me.frmCycles.Controls.Add(Me.txtREM7)
        Me.frmCycles.Controls.Add(Me.txtREM8)
        Me.frmCycles.Controls.Add(Me.txtWake)
        Me.frmCycles.Controls.Add(Me.imgCalculate)
        Me.frmCycles.Controls.Add(Me.cmbSleep)
        Me.frmCycles.Controls.Add(Me.cmbREM1)
        Me.frmCycles.Controls.Add(Me.cmbREM2)
        Me.frmCycles.Controls.Add(Me.cmbREM3)
        Me.frmCycles.Controls.Add(Me.cmbREM4)
        Me.frmCycles.Controls.Add(Me.cmbREM5)
        Me.frmCycles.Controls.Add(Me.cmbREM6)
        Me.frmCycles.Controls.Add(Me.cmbREM7)
        Me.frmCycles.Controls.Add(Me.cmbREM8)
        Me.frmCycles.Controls.Add(Me.cmbWake)
        '
        'txtDay
        '
        Me.txtDay.Location = New System.Drawing.Point(0, 8)
        Me.txtDay.Name = "txtDay"
        Me.txtDay.Size = New System.Drawing.Size(51, 20)
        '
        'txtSleep
        '
        Me.txtSleep.Location = New System.Drawing.Point(50, 8)
        Me.txtSleep.Name = "txtSleep"
        Me.txtSleep.Size = New System.Drawing.Size(51, 20)
        '
        'txtREM1
        '
        Me.txtREM1.Location = New System.Drawing.Point(100, 8)
        Me.txtREM1.Name = "txtREM1"
        Me.txtREM1.Size = New System.Drawing.Size(51, 20)
        '
        'txtREM2
        '
        Me.txtREM2.Location = New System.Drawing.Point(150, 8)
        Me.txtREM2.Name = "txtREM2"
        Me.txtREM2.Size = New System.Drawing.Size(51, 20)
        '
        'txtREM3
        '
        Me.txtREM3.Location = New System.Drawing.Point(200, 8)
        Me.txtREM3.Name = "txtREM3"
        Me.txtREM3.Size = New System.Drawing.Size(51, 20)
        '
        'txtREM4
        '
        Me.txtREM4.Location = New System.Drawing.Point(250, 8)
        Me.txtREM4.Name = "txtREM4"
        Me.txtREM4.Size = New System.Drawing.Size(51, 20)
        '
        'txtREM5
        '
        Me.txtREM5.Location = New System.Drawing.Point(300, 8)
        Me.txtREM5.Name = "txtREM5"
        Me.txtREM5.Size = New System.Drawing.Size(51, 20)
        '
        'txtREM6
        '
        Me.txtREM6.Location = New System.Drawing.Point(350, 8)
        Me.txtREM6.Name = "txtREM6"
        Me.txtREM6.Size = New System.Drawing.Size(51, 20)
        '
        'txtREM7
        '
        Me.txtREM7.Location = New System.Drawing.Point(400, 8)
        Me.txtREM7.Name = "txtREM7"
        Me.txtREM7.Size = New System.Drawing.Size(51, 20)
        '
        'txtREM8
        '
        Me.txtREM8.Location = New System.Drawing.Point(450, 8)
        Me.txtREM8.Name = "txtREM8"
        Me.txtREM8.Size = New System.Drawing.Size(51, 20)
        '
        'txtWake
        '
        Me.txtWake.Location = New System.Drawing.Point(500, 8)
        Me.txtWake.Name = "txtWake"
        Me.txtWake.Size = New System.Drawing.Size(51, 20)
        '
        'imgCalculate
        '
        Me.imgCalculate.Location = New System.Drawing.Point(551, 8)
        Me.imgCalculate.Name = "imgCalculate"
        Me.imgCalculate.Size = New System.Drawing.Size(20, 20)
        Me.imgCalculate.BackColor = System.Drawing.Color.SlateGray
        Me.imgCalculate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgCalculate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'cmbSleep
        '
        Me.cmbSleep.Location = New System.Drawing.Point(50, 34)
        Me.cmbSleep.Name = "cmbSleep"
        Me.cmbSleep.Size = New System.Drawing.Size(51, 21)
        '
        'cmbREM1
        '
        Me.cmbREM1.Location = New System.Drawing.Point(100, 34)
        Me.cmbREM1.Name = "cmbREM1"
        Me.cmbREM1.Size = New System.Drawing.Size(51, 21)
        '
        'cmbREM2
        '
        Me.cmbREM2.Location = New System.Drawing.Point(150, 34)
        Me.cmbREM2.Name = "cmbREM2"
        Me.cmbREM2.Size = New System.Drawing.Size(51, 21)
        '
        'cmbREM3
        '
        Me.cmbREM3.Location = New System.Drawing.Point(200, 34)
        Me.cmbREM3.Name = "cmbREM3"
        Me.cmbREM3.Size = New System.Drawing.Size(51, 21)
        '
        'cmbREM4
        '
        Me.cmbREM4.Location = New System.Drawing.Point(250, 34)
        Me.cmbREM4.Name = "cmbREM4"
        Me.cmbREM4.Size = New System.Drawing.Size(51, 21)
        '
        'cmbREM5
        '
        Me.cmbREM5.Location = New System.Drawing.Point(300, 34)
        Me.cmbREM5.Name = "cmbREM5"
        Me.cmbREM5.Size = New System.Drawing.Size(51, 21)
        '
        'cmbREM6
        '
        Me.cmbREM6.Location = New System.Drawing.Point(350, 34)
        Me.cmbREM6.Name = "cmbREM6"
        Me.cmbREM6.Size = New System.Drawing.Size(51, 21)
        '
        'cmbREM7
        '
        Me.cmbREM7.Location = New System.Drawing.Point(400, 34)
        Me.cmbREM7.Name = "cmbREM7"
        Me.cmbREM7.Size = New System.Drawing.Size(51, 21)
        '
        'cmbREM8
        '
        Me.cmbREM8.Location = New System.Drawing.Point(450, 34)
        Me.cmbREM8.Name = "cmbREM8"
        Me.cmbREM8.Size = New System.Drawing.Size(51, 21)
        '
        'cmbWake
        '
        Me.cmbWake.Location = New System.Drawing.Point(500, 34)
        Me.cmbWake.Name = "cmbWake"
        Me.cmbWake.Size = New System.Drawing.Size(51, 21)
        '
        'frmCompare
        '
        Me.frmCompare.Location = New System.Drawing.Point(215, 150)
        Me.frmCompare.Name = "frmCompare"
        Me.frmCompare.Size = New System.Drawing.Size(577, 440)
        Me.frmCompare.Visible = False
        Me.frmCompare.Controls.Add(Me.lstV)
        Me.frmCompare.Controls.Add(Me.trvCompare)
        Me.frmCompare.Controls.Add(Me.lstCompare)
        '
        'lstV
        '
        Me.lstV.Location = New System.Drawing.Point(3, 8)
        Me.lstV.Name = "lstV"
        Me.lstV.Size = New System.Drawing.Size(377, 430)
        Me.lstV.View = System.Windows.Forms.View.Details
        Me.lstV.Visible = False
        '
        'trvCompare
        '
        Me.trvCompare.Location = New System.Drawing.Point(382, 8)
        Me.trvCompare.Name = "trvCompare"
        Me.trvCompare.Size = New System.Drawing.Size(190, 430)
        Me.trvCompare.CheckBoxes = True
        Me.trvCompare.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.trvCompare.Visible = False
        '
        'lstCompare
        '
        Me.lstCompare.Location = New System.Drawing.Point(382, 8)
        Me.lstCompare.Name = "lstCompare"
        Me.lstCompare.Size = New System.Drawing.Size(190, 430)
        Me.lstCompare.Visible = False
        '
        'frmAbout
        '
        Me.frmAbout.Location = New System.Drawing.Point(10, 100)
        Me.frmAbout.Name = "frmAbout"
        Me.frmAbout.Size = New System.Drawing.Size(781, 490)
        Me.frmAbout.Text = "Liquid Dream II"
        Me.frmAbout.Visible = False
        Me.frmAbout.Controls.Add(Me.imgDf)
        '
        'imgDf
        '
        Me.imgDf.Location = New System.Drawing.Point(0, 10)
        Me.imgDf.Name = "imgDf"
        Me.imgDf.Size = New System.Drawing.Size(781, 480)
        Me.imgDf.BackColor = System.Drawing.Color.SlateGray
        Me.imgDf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgDf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'frmSettingsHeader
        '
        Me.frmSettingsHeader.Location = New System.Drawing.Point(5, 97)
        Me.frmSettingsHeader.Name = "frmSettingsHeader"
        Me.frmSettingsHeader.Size = New System.Drawing.Size(790, 50)
        Me.frmSettingsHeader.Visible = False
        '
        'frmLucid
        '
        Me.frmLucid.Location = New System.Drawing.Point(500, 97)
        Me.frmLucid.Name = "frmLucid"
        Me.frmLucid.Size = New System.Drawing.Size(295, 50)
        Me.frmLucid.Visible = False
        Me.frmLucid.Controls.Add(Me.imgLucidity)
        Me.frmLucid.Controls.Add(Me.lblLucidity)
        Me.frmLucid.Controls.Add(Me.imgCycles)
        Me.frmLucid.Controls.Add(Me.lblCycles)
        Me.frmLucid.Controls.Add(Me.imgChecks)
        Me.frmLucid.Controls.Add(Me.lblChecks)
        Me.frmLucid.Controls.Add(Me.imgIncubation)
        Me.frmLucid.Controls.Add(Me.lblIncubation)
        Me.frmLucid.Controls.Add(Me.imgMeditation)
        Me.frmLucid.Controls.Add(Me.lblMeditation)
        Me.frmLucid.Controls.Add(Me.imgLessons)
        Me.frmLucid.Controls.Add(Me.lblLessons)
        Me.frmLucid.Controls.Add(Me.lnPos2)
        '
        'imgLucidity
        '
        Me.imgLucidity.Location = New System.Drawing.Point(18, 10)
        Me.imgLucidity.Name = "imgLucidity"
        Me.imgLucidity.Size = New System.Drawing.Size(20, 20)
        Me.imgLucidity.BackColor = System.Drawing.Color.SlateGray
        Me.imgLucidity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgLucidity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblLucidity
        '
        Me.lblLucidity.Location = New System.Drawing.Point(4, 31)
        Me.lblLucidity.Name = "lblLucidity"
        Me.lblLucidity.Size = New System.Drawing.Size(48, 12)
        Me.lblLucidity.Font = New System.Drawing.Font("Microsoft Sans Serif", 6!)
        Me.lblLucidity.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgCycles
        '
        Me.imgCycles.Location = New System.Drawing.Point(64, 10)
        Me.imgCycles.Name = "imgCycles"
        Me.imgCycles.Size = New System.Drawing.Size(20, 20)
        Me.imgCycles.BackColor = System.Drawing.Color.SlateGray
        Me.imgCycles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgCycles.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblCycles
        '
        Me.lblCycles.Location = New System.Drawing.Point(50, 31)
        Me.lblCycles.Name = "lblCycles"
        Me.lblCycles.Size = New System.Drawing.Size(48, 12)
        Me.lblCycles.Font = New System.Drawing.Font("Microsoft Sans Serif", 6!)
        Me.lblCycles.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgChecks
        '
        Me.imgChecks.Location = New System.Drawing.Point(110, 10)
        Me.imgChecks.Name = "imgChecks"
        Me.imgChecks.Size = New System.Drawing.Size(20, 20)
        Me.imgChecks.BackColor = System.Drawing.Color.SlateGray
        Me.imgChecks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgChecks.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblChecks
        '
        Me.lblChecks.Location = New System.Drawing.Point(96, 31)
        Me.lblChecks.Name = "lblChecks"
        Me.lblChecks.Size = New System.Drawing.Size(48, 12)
        Me.lblChecks.Font = New System.Drawing.Font("Microsoft Sans Serif", 6!)
        Me.lblChecks.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgIncubation
        '
        Me.imgIncubation.Location = New System.Drawing.Point(156, 10)
        Me.imgIncubation.Name = "imgIncubation"
        Me.imgIncubation.Size = New System.Drawing.Size(20, 20)
        Me.imgIncubation.BackColor = System.Drawing.Color.SlateGray
        Me.imgIncubation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgIncubation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblIncubation
        '
        Me.lblIncubation.Location = New System.Drawing.Point(142, 31)
        Me.lblIncubation.Name = "lblIncubation"
        Me.lblIncubation.Size = New System.Drawing.Size(48, 12)
        Me.lblIncubation.Font = New System.Drawing.Font("Microsoft Sans Serif", 6!)
        Me.lblIncubation.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgMeditation
        '
        Me.imgMeditation.Location = New System.Drawing.Point(202, 10)
        Me.imgMeditation.Name = "imgMeditation"
        Me.imgMeditation.Size = New System.Drawing.Size(20, 20)
        Me.imgMeditation.BackColor = System.Drawing.Color.SlateGray
        Me.imgMeditation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgMeditation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblMeditation
        '
        Me.lblMeditation.Location = New System.Drawing.Point(188, 31)
        Me.lblMeditation.Name = "lblMeditation"
        Me.lblMeditation.Size = New System.Drawing.Size(48, 12)
        Me.lblMeditation.Font = New System.Drawing.Font("Microsoft Sans Serif", 6!)
        Me.lblMeditation.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgLessons
        '
        Me.imgLessons.Location = New System.Drawing.Point(248, 10)
        Me.imgLessons.Name = "imgLessons"
        Me.imgLessons.Size = New System.Drawing.Size(20, 20)
        Me.imgLessons.BackColor = System.Drawing.Color.SlateGray
        Me.imgLessons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgLessons.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblLessons
        '
        Me.lblLessons.Location = New System.Drawing.Point(234, 31)
        Me.lblLessons.Name = "lblLessons"
        Me.lblLessons.Size = New System.Drawing.Size(48, 12)
        Me.lblLessons.Font = New System.Drawing.Font("Microsoft Sans Serif", 6!)
        Me.lblLessons.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnPos2
        '
        Me.lnPos2.Location = New System.Drawing.Point(-69, 45)
        Me.lnPos2.Name = "lnPos2"
        Me.lnPos2.Size = New System.Drawing.Size(20, 2)
        '
        'frmSettings
        '
        Me.frmSettings.Location = New System.Drawing.Point(10, 150)
        Me.frmSettings.Name = "frmSettings"
        Me.frmSettings.Size = New System.Drawing.Size(785, 440)
        Me.frmSettings.Visible = False
        Me.frmSettings.Controls.Add(Me.lbl1)
        Me.frmSettings.Controls.Add(Me.cmbLanguages)
        Me.frmSettings.Controls.Add(Me.lbl2)
        Me.frmSettings.Controls.Add(Me.cmbDreamScapes)
        Me.frmSettings.Controls.Add(Me.lbl3)
        Me.frmSettings.Controls.Add(Me.cmbMerlin)
        Me.frmSettings.Controls.Add(Me.imgMerlin)
        Me.frmSettings.Controls.Add(Me.lbl4)
        Me.frmSettings.Controls.Add(Me.cmbMerlinDo)
        Me.frmSettings.Controls.Add(Me.lbl6)
        Me.frmSettings.Controls.Add(Me.txtOpacity)
        Me.frmSettings.Controls.Add(Me.lbl7)
        Me.frmSettings.Controls.Add(Me.txtRCI)
        Me.frmSettings.Controls.Add(Me.chkChecks)
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(10, 20)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(190, 20)
        Me.lbl1.Text = "Language"
        '
        'cmbLanguages
        '
        Me.cmbLanguages.Location = New System.Drawing.Point(210, 18)
        Me.cmbLanguages.Name = "cmbLanguages"
        Me.cmbLanguages.Size = New System.Drawing.Size(200, 21)
        Me.cmbLanguages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(10, 50)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(190, 20)
        Me.lbl2.Text = "DreamScape"
        '
        'cmbDreamScapes
        '
        Me.cmbDreamScapes.Location = New System.Drawing.Point(210, 48)
        Me.cmbDreamScapes.Name = "cmbDreamScapes"
        Me.cmbDreamScapes.Size = New System.Drawing.Size(200, 21)
        Me.cmbDreamScapes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lbl3
        '
        Me.lbl3.Location = New System.Drawing.Point(10, 80)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(190, 20)
        Me.lbl3.Text = "Agent script"
        '
        'cmbMerlin
        '
        Me.cmbMerlin.Location = New System.Drawing.Point(210, 78)
        Me.cmbMerlin.Name = "cmbMerlin"
        Me.cmbMerlin.Size = New System.Drawing.Size(200, 21)
        '
        'imgMerlin
        '
        Me.imgMerlin.Location = New System.Drawing.Point(416, 78)
        Me.imgMerlin.Name = "imgMerlin"
        Me.imgMerlin.Size = New System.Drawing.Size(20, 20)
        Me.imgMerlin.BackColor = System.Drawing.Color.SlateGray
        Me.imgMerlin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgMerlin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lbl4
        '
        Me.lbl4.Location = New System.Drawing.Point(10, 110)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(190, 20)
        Me.lbl4.Text = "Agent animation"
        '
        'cmbMerlinDo
        '
        Me.cmbMerlinDo.Location = New System.Drawing.Point(210, 108)
        Me.cmbMerlinDo.Name = "cmbMerlinDo"
        Me.cmbMerlinDo.Size = New System.Drawing.Size(200, 21)
        Me.cmbMerlinDo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMerlinDo.Items.AddRange(New Object() {"RestPose", "Reading", "Searching", "Processing", "Pleased", "Sad"})
        '
        'lbl6
        '
        Me.lbl6.Location = New System.Drawing.Point(10, 140)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(190, 20)
        Me.lbl6.Text = "Opacity (40 to 100)"
        '
        'txtOpacity
        '
        Me.txtOpacity.Location = New System.Drawing.Point(210, 138)
        Me.txtOpacity.Name = "txtOpacity"
        Me.txtOpacity.Size = New System.Drawing.Size(60, 21)
        '
        'lbl7
        '
        Me.lbl7.Location = New System.Drawing.Point(10, 170)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(190, 20)
        Me.lbl7.Text = "Reality check interval (seconds)"
        '
        'txtRCI
        '
        Me.txtRCI.Location = New System.Drawing.Point(210, 168)
        Me.txtRCI.Name = "txtRCI"
        Me.txtRCI.Size = New System.Drawing.Size(60, 21)
        '
        'chkChecks
        '
        Me.chkChecks.Location = New System.Drawing.Point(210, 198)
        Me.chkChecks.Name = "chkChecks"
        Me.chkChecks.Size = New System.Drawing.Size(200, 20)
        Me.chkChecks.ForeColor = System.Drawing.Color.Gray
        Me.chkChecks.Text = "Reality checks"
        '
        'frmLeft
        '
        Me.frmLeft.Location = New System.Drawing.Point(5, 97)
        Me.frmLeft.Name = "frmLeft"
        Me.frmLeft.Size = New System.Drawing.Size(494, 50)
        Me.frmLeft.Controls.Add(Me.imgCut)
        Me.frmLeft.Controls.Add(Me.imgCopy)
        Me.frmLeft.Controls.Add(Me.imgPaste)
        Me.frmLeft.Controls.Add(Me.imgUndo)
        Me.frmLeft.Controls.Add(Me.imgSearch)
        Me.frmLeft.Controls.Add(Me.lblSearch)
        Me.frmLeft.Controls.Add(Me.cmbSearch)
        Me.frmLeft.Controls.Add(Me.imgGraph)
        Me.frmLeft.Controls.Add(Me.lblGraph)
        Me.frmLeft.Controls.Add(Me.imgCompare)
        Me.frmLeft.Controls.Add(Me.lblCompare)
        '
        'imgCut
        '
        Me.imgCut.Location = New System.Drawing.Point(8, 16)
        Me.imgCut.Name = "imgCut"
        Me.imgCut.Size = New System.Drawing.Size(20, 20)
        Me.imgCut.BackColor = System.Drawing.Color.SlateGray
        Me.imgCut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgCut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgCopy
        '
        Me.imgCopy.Location = New System.Drawing.Point(32, 16)
        Me.imgCopy.Name = "imgCopy"
        Me.imgCopy.Size = New System.Drawing.Size(20, 20)
        Me.imgCopy.BackColor = System.Drawing.Color.SlateGray
        Me.imgCopy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgCopy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgPaste
        '
        Me.imgPaste.Location = New System.Drawing.Point(56, 16)
        Me.imgPaste.Name = "imgPaste"
        Me.imgPaste.Size = New System.Drawing.Size(20, 20)
        Me.imgPaste.BackColor = System.Drawing.Color.SlateGray
        Me.imgPaste.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgPaste.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgUndo
        '
        Me.imgUndo.Location = New System.Drawing.Point(80, 16)
        Me.imgUndo.Name = "imgUndo"
        Me.imgUndo.Size = New System.Drawing.Size(20, 20)
        Me.imgUndo.BackColor = System.Drawing.Color.SlateGray
        Me.imgUndo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgUndo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgSearch
        '
        Me.imgSearch.Location = New System.Drawing.Point(112, 16)
        Me.imgSearch.Name = "imgSearch"
        Me.imgSearch.Size = New System.Drawing.Size(20, 20)
        Me.imgSearch.BackColor = System.Drawing.Color.SlateGray
        Me.imgSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgSearch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblSearch
        '
        Me.lblSearch.Location = New System.Drawing.Point(134, 18)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(50, 16)
        '
        'cmbSearch
        '
        Me.cmbSearch.Location = New System.Drawing.Point(186, 15)
        Me.cmbSearch.Name = "cmbSearch"
        Me.cmbSearch.Size = New System.Drawing.Size(150, 21)
        '
        'imgGraph
        '
        Me.imgGraph.Location = New System.Drawing.Point(344, 16)
        Me.imgGraph.Name = "imgGraph"
        Me.imgGraph.Size = New System.Drawing.Size(20, 20)
        Me.imgGraph.BackColor = System.Drawing.Color.SlateGray
        Me.imgGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgGraph.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblGraph
        '
        Me.lblGraph.Location = New System.Drawing.Point(366, 18)
        Me.lblGraph.Name = "lblGraph"
        Me.lblGraph.Size = New System.Drawing.Size(45, 16)
        '
        'imgCompare
        '
        Me.imgCompare.Location = New System.Drawing.Point(414, 16)
        Me.imgCompare.Name = "imgCompare"
        Me.imgCompare.Size = New System.Drawing.Size(20, 20)
        Me.imgCompare.BackColor = System.Drawing.Color.SlateGray
        Me.imgCompare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgCompare.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblCompare
        '
        Me.lblCompare.Location = New System.Drawing.Point(436, 18)
        Me.lblCompare.Name = "lblCompare"
        Me.lblCompare.Size = New System.Drawing.Size(56, 16)
        '
        'frmHeader
        '
        Me.frmHeader.Location = New System.Drawing.Point(5, 25)
        Me.frmHeader.Name = "frmHeader"
        Me.frmHeader.Size = New System.Drawing.Size(790, 72)
        Me.frmHeader.Controls.Add(Me.imgDreams)
        Me.frmHeader.Controls.Add(Me.lblDreams)
        Me.frmHeader.Controls.Add(Me.imgCharacters)
        Me.frmHeader.Controls.Add(Me.lblCharacters)
        Me.frmHeader.Controls.Add(Me.imgThemes)
        Me.frmHeader.Controls.Add(Me.lblThemes)
        Me.frmHeader.Controls.Add(Me.imgAnchors)
        Me.frmHeader.Controls.Add(Me.lblAnchors)
        Me.frmHeader.Controls.Add(Me.imgLocations)
        Me.frmHeader.Controls.Add(Me.lblLocations)
        Me.frmHeader.Controls.Add(Me.imgObjects)
        Me.frmHeader.Controls.Add(Me.lblObjects)
        Me.frmHeader.Controls.Add(Me.imgLucid)
        Me.frmHeader.Controls.Add(Me.lblLucid)
        Me.frmHeader.Controls.Add(Me.imgSettings)
        Me.frmHeader.Controls.Add(Me.lblSettings)
        Me.frmHeader.Controls.Add(Me.imgAbout)
        Me.frmHeader.Controls.Add(Me.lblAbout)
        Me.frmHeader.Controls.Add(Me.lnPos)
        Me.frmHeader.Controls.Add(Me.imgNew)
        Me.frmHeader.Controls.Add(Me.lblNew)
        Me.frmHeader.Controls.Add(Me.imgSave)
        Me.frmHeader.Controls.Add(Me.lblSave)
        Me.frmHeader.Controls.Add(Me.imgMerlinHouse)
        Me.frmHeader.Controls.Add(Me.lblUser)
        '
        'imgDreams
        '
        Me.imgDreams.Location = New System.Drawing.Point(8, 10)
        Me.imgDreams.Name = "imgDreams"
        Me.imgDreams.Size = New System.Drawing.Size(32, 32)
        Me.imgDreams.BackColor = System.Drawing.Color.SlateGray
        Me.imgDreams.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgDreams.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblDreams
        '
        Me.lblDreams.Location = New System.Drawing.Point(-5, 44)
        Me.lblDreams.Name = "lblDreams"
        Me.lblDreams.Size = New System.Drawing.Size(58, 14)
        Me.lblDreams.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblDreams.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgCharacters
        '
        Me.imgCharacters.Location = New System.Drawing.Point(66, 10)
        Me.imgCharacters.Name = "imgCharacters"
        Me.imgCharacters.Size = New System.Drawing.Size(32, 32)
        Me.imgCharacters.BackColor = System.Drawing.Color.SlateGray
        Me.imgCharacters.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgCharacters.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblCharacters
        '
        Me.lblCharacters.Location = New System.Drawing.Point(53, 44)
        Me.lblCharacters.Name = "lblCharacters"
        Me.lblCharacters.Size = New System.Drawing.Size(58, 14)
        Me.lblCharacters.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblCharacters.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgThemes
        '
        Me.imgThemes.Location = New System.Drawing.Point(124, 10)
        Me.imgThemes.Name = "imgThemes"
        Me.imgThemes.Size = New System.Drawing.Size(32, 32)
        Me.imgThemes.BackColor = System.Drawing.Color.SlateGray
        Me.imgThemes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgThemes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblThemes
        '
        Me.lblThemes.Location = New System.Drawing.Point(111, 44)
        Me.lblThemes.Name = "lblThemes"
        Me.lblThemes.Size = New System.Drawing.Size(58, 14)
        Me.lblThemes.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblThemes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgAnchors
        '
        Me.imgAnchors.Location = New System.Drawing.Point(182, 10)
        Me.imgAnchors.Name = "imgAnchors"
        Me.imgAnchors.Size = New System.Drawing.Size(32, 32)
        Me.imgAnchors.BackColor = System.Drawing.Color.SlateGray
        Me.imgAnchors.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgAnchors.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblAnchors
        '
        Me.lblAnchors.Location = New System.Drawing.Point(169, 44)
        Me.lblAnchors.Name = "lblAnchors"
        Me.lblAnchors.Size = New System.Drawing.Size(58, 14)
        Me.lblAnchors.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblAnchors.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgLocations
        '
        Me.imgLocations.Location = New System.Drawing.Point(240, 10)
        Me.imgLocations.Name = "imgLocations"
        Me.imgLocations.Size = New System.Drawing.Size(32, 32)
        Me.imgLocations.BackColor = System.Drawing.Color.SlateGray
        Me.imgLocations.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgLocations.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblLocations
        '
        Me.lblLocations.Location = New System.Drawing.Point(227, 44)
        Me.lblLocations.Name = "lblLocations"
        Me.lblLocations.Size = New System.Drawing.Size(58, 14)
        Me.lblLocations.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblLocations.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgObjects
        '
        Me.imgObjects.Location = New System.Drawing.Point(298, 10)
        Me.imgObjects.Name = "imgObjects"
        Me.imgObjects.Size = New System.Drawing.Size(32, 32)
        Me.imgObjects.BackColor = System.Drawing.Color.SlateGray
        Me.imgObjects.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgObjects.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblObjects
        '
        Me.lblObjects.Location = New System.Drawing.Point(285, 44)
        Me.lblObjects.Name = "lblObjects"
        Me.lblObjects.Size = New System.Drawing.Size(58, 14)
        Me.lblObjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblObjects.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgLucid
        '
        Me.imgLucid.Location = New System.Drawing.Point(356, 10)
        Me.imgLucid.Name = "imgLucid"
        Me.imgLucid.Size = New System.Drawing.Size(32, 32)
        Me.imgLucid.BackColor = System.Drawing.Color.SlateGray
        Me.imgLucid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgLucid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblLucid
        '
        Me.lblLucid.Location = New System.Drawing.Point(343, 44)
        Me.lblLucid.Name = "lblLucid"
        Me.lblLucid.Size = New System.Drawing.Size(58, 14)
        Me.lblLucid.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblLucid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgSettings
        '
        Me.imgSettings.Location = New System.Drawing.Point(414, 10)
        Me.imgSettings.Name = "imgSettings"
        Me.imgSettings.Size = New System.Drawing.Size(32, 32)
        Me.imgSettings.BackColor = System.Drawing.Color.SlateGray
        Me.imgSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblSettings
        '
        Me.lblSettings.Location = New System.Drawing.Point(401, 44)
        Me.lblSettings.Name = "lblSettings"
        Me.lblSettings.Size = New System.Drawing.Size(58, 14)
        Me.lblSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblSettings.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgAbout
        '
        Me.imgAbout.Location = New System.Drawing.Point(472, 10)
        Me.imgAbout.Name = "imgAbout"
        Me.imgAbout.Size = New System.Drawing.Size(32, 32)
        Me.imgAbout.BackColor = System.Drawing.Color.SlateGray
        Me.imgAbout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgAbout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblAbout
        '
        Me.lblAbout.Location = New System.Drawing.Point(459, 44)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(58, 14)
        Me.lblAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.lblAbout.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnPos
        '
        Me.lnPos.Location = New System.Drawing.Point(8, 60)
        Me.lnPos.Name = "lnPos"
        Me.lnPos.Size = New System.Drawing.Size(32, 3)
        '
        'imgNew
        '
        Me.imgNew.Location = New System.Drawing.Point(540, 10)
        Me.imgNew.Name = "imgNew"
        Me.imgNew.Size = New System.Drawing.Size(32, 32)
        Me.imgNew.BackColor = System.Drawing.Color.SlateGray
        Me.imgNew.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgNew.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblNew
        '
        Me.lblNew.Location = New System.Drawing.Point(528, 44)
        Me.lblNew.Name = "lblNew"
        Me.lblNew.Size = New System.Drawing.Size(56, 14)
        Me.lblNew.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgSave
        '
        Me.imgSave.Location = New System.Drawing.Point(598, 10)
        Me.imgSave.Name = "imgSave"
        Me.imgSave.Size = New System.Drawing.Size(32, 32)
        Me.imgSave.BackColor = System.Drawing.Color.SlateGray
        Me.imgSave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblSave
        '
        Me.lblSave.Location = New System.Drawing.Point(586, 44)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(56, 14)
        Me.lblSave.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgMerlinHouse
        '
        Me.imgMerlinHouse.Location = New System.Drawing.Point(660, 10)
        Me.imgMerlinHouse.Name = "imgMerlinHouse"
        Me.imgMerlinHouse.Size = New System.Drawing.Size(32, 32)
        Me.imgMerlinHouse.BackColor = System.Drawing.Color.SlateGray
        Me.imgMerlinHouse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgMerlinHouse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(700, 10)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(85, 40)
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmDreams
        '
        Me.frmDreams.Location = New System.Drawing.Point(10, 150)
        Me.frmDreams.Name = "frmDreams"
        Me.frmDreams.Size = New System.Drawing.Size(782, 440)
        Me.frmDreams.Controls.Add(Me.trvDreams)
        Me.frmDreams.Controls.Add(Me.ln4)
        Me.frmDreams.Controls.Add(Me.lblDreamTitle)
        Me.frmDreams.Controls.Add(Me.txtDreamTitle)
        Me.frmDreams.Controls.Add(Me.imgBack)
        Me.frmDreams.Controls.Add(Me.imgPlay)
        Me.frmDreams.Controls.Add(Me.imgPause)
        Me.frmDreams.Controls.Add(Me.imgStop)
        Me.frmDreams.Controls.Add(Me.imgForward)
        Me.frmDreams.Controls.Add(Me.lstCycles)
        Me.frmDreams.Controls.Add(Me.Graph)
        Me.frmDreams.Controls.Add(Me.rtfDreams)
        Me.frmDreams.Controls.Add(Me.imgDelete)
        '
        'trvDreams
        '
        Me.trvDreams.Location = New System.Drawing.Point(3, 10)
        Me.trvDreams.Name = "trvDreams"
        Me.trvDreams.Size = New System.Drawing.Size(195, 395)
        Me.trvDreams.CheckBoxes = True
        Me.trvDreams.HideSelection = False
        '
        'ln4
        '
        Me.ln4.Location = New System.Drawing.Point(200, 0)
        Me.ln4.Name = "ln4"
        Me.ln4.Size = New System.Drawing.Size(3, 440)
        Me.ln4.Cursor = System.Windows.Forms.Cursors.SizeWE
        '
        'lblDreamTitle
        '
        Me.lblDreamTitle.Location = New System.Drawing.Point(205, 8)
        Me.lblDreamTitle.Name = "lblDreamTitle"
        Me.lblDreamTitle.Size = New System.Drawing.Size(575, 18)
        '
        'txtDreamTitle
        '
        Me.txtDreamTitle.Location = New System.Drawing.Point(205, 8)
        Me.txtDreamTitle.Name = "txtDreamTitle"
        Me.txtDreamTitle.Size = New System.Drawing.Size(575, 20)
        Me.txtDreamTitle.Visible = False
        '
        'imgBack
        '
        Me.imgBack.Location = New System.Drawing.Point(210, 28)
        Me.imgBack.Name = "imgBack"
        Me.imgBack.Size = New System.Drawing.Size(16, 16)
        Me.imgBack.BackColor = System.Drawing.Color.SlateGray
        Me.imgBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgPlay
        '
        Me.imgPlay.Location = New System.Drawing.Point(228, 28)
        Me.imgPlay.Name = "imgPlay"
        Me.imgPlay.Size = New System.Drawing.Size(16, 16)
        Me.imgPlay.BackColor = System.Drawing.Color.SlateGray
        Me.imgPlay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgPause
        '
        Me.imgPause.Location = New System.Drawing.Point(228, 28)
        Me.imgPause.Name = "imgPause"
        Me.imgPause.Size = New System.Drawing.Size(16, 16)
        Me.imgPause.BackColor = System.Drawing.Color.SlateGray
        Me.imgPause.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgPause.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPause.Visible = False
        '
        'imgStop
        '
        Me.imgStop.Location = New System.Drawing.Point(244, 28)
        Me.imgStop.Name = "imgStop"
        Me.imgStop.Size = New System.Drawing.Size(16, 16)
        Me.imgStop.BackColor = System.Drawing.Color.SlateGray
        Me.imgStop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'imgForward
        '
        Me.imgForward.Location = New System.Drawing.Point(260, 28)
        Me.imgForward.Name = "imgForward"
        Me.imgForward.Size = New System.Drawing.Size(16, 16)
        Me.imgForward.BackColor = System.Drawing.Color.SlateGray
        Me.imgForward.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgForward.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lstCycles
        '
        Me.lstCycles.Location = New System.Drawing.Point(205, 64)
        Me.lstCycles.Name = "lstCycles"
        Me.lstCycles.Size = New System.Drawing.Size(575, 368)
        Me.lstCycles.View = System.Windows.Forms.View.Details
        Me.lstCycles.FullRowSelect = True
        Me.lstCycles.HideSelection = False
        Me.lstCycles.MultiSelect = False
        Me.lstCycles.Visible = False
        '
        'Graph
        '
        Me.Graph.Location = New System.Drawing.Point(205, 10)
        Me.Graph.Name = "Graph"
        Me.Graph.Size = New System.Drawing.Size(575, 420)
        Me.Graph.Visible = False
        '
        'rtfDreams
        '
        Me.rtfDreams.Location = New System.Drawing.Point(205, 46)
        Me.rtfDreams.Name = "rtfDreams"
        Me.rtfDreams.Size = New System.Drawing.Size(575, 388)
        '
        'imgDelete
        '
        Me.imgDelete.Location = New System.Drawing.Point(3, 405)
        Me.imgDelete.Name = "imgDelete"
        Me.imgDelete.Size = New System.Drawing.Size(20, 20)
        Me.imgDelete.BackColor = System.Drawing.Color.SlateGray
        Me.imgDelete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgDelete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lstSort
        '
        Me.lstSort.Location = New System.Drawing.Point(0, 0)
        Me.lstSort.Name = "lstSort"
        Me.lstSort.Size = New System.Drawing.Size(120, 95)
        Me.lstSort.Sorted = True
        Me.lstSort.Visible = False
        '
        'rtfSave
        '
        Me.rtfSave.Location = New System.Drawing.Point(0, 0)
        Me.rtfSave.Name = "rtfSave"
        Me.rtfSave.Size = New System.Drawing.Size(100, 96)
        Me.rtfSave.Visible = False
        '
        'rtfMerlin
        '
        Me.rtfMerlin.Location = New System.Drawing.Point(0, 0)
        Me.rtfMerlin.Name = "rtfMerlin"
        Me.rtfMerlin.Size = New System.Drawing.Size(100, 96)
        Me.rtfMerlin.Visible = False
        '
        'rtfSearch
        '
        Me.rtfSearch.Location = New System.Drawing.Point(0, 0)
        Me.rtfSearch.Name = "rtfSearch"
        Me.rtfSearch.Size = New System.Drawing.Size(100, 96)
        Me.rtfSearch.Visible = False
        '
        'lstCyclesData
        '
        Me.lstCyclesData.Location = New System.Drawing.Point(0, 0)
        Me.lstCyclesData.Name = "lstCyclesData"
        Me.lstCyclesData.Size = New System.Drawing.Size(121, 97)
        Me.lstCyclesData.View = System.Windows.Forms.View.Details
        Me.lstCyclesData.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox2.BackColor = System.Drawing.Color.SlateGray
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.Visible = False
        '
        'Agent
        '
        Me.Agent.Location = New System.Drawing.Point(0, 0)
        Me.Agent.Name = "Agent"
        Me.Agent.Size = New System.Drawing.Size(32, 32)
        Me.Agent.Visible = False
        '
        'tmrLoad
        '
        Me.tmrLoad.Enabled = True
        Me.tmrLoad.Interval = 1500
        '
        'tmrLD
        '
        Me.tmrLD.Enabled = True
        Me.tmrLD.Interval = 60000
        '
        'tmrMerlin
        '
        Me.tmrMerlin.Interval = 10
        '
        'tmrCompare
        '
        Me.tmrCompare.Interval = 10
        '
        'tskIcon
        '
        Me.tskIcon.Icon = System.Drawing.SystemIcons.Application
        Me.tskIcon.Text = "Liquid Dream II"
        Me.tskIcon.Visible = True
        '
        'formLD
        '
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.imgLogo)
        Me.Controls.Add(Me.imgMin)
        Me.Controls.Add(Me.imgMax)
        Me.Controls.Add(Me.imgExit)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lnBL1)
        Me.Controls.Add(Me.lnBL2)
        Me.Controls.Add(Me.lnBL3)
        Me.Controls.Add(Me.lnBR1)
        Me.Controls.Add(Me.lnBR2)
        Me.Controls.Add(Me.lnBR3)
        Me.Controls.Add(Me.lnBT1)
        Me.Controls.Add(Me.lnBT2)
        Me.Controls.Add(Me.lnBT3)
        Me.Controls.Add(Me.lnBB1)
        Me.Controls.Add(Me.lnBB2)
        Me.Controls.Add(Me.lnBB3)
        Me.Controls.Add(Me.imgExitGraph)
        Me.Controls.Add(Me.cmbGraph)
        Me.Controls.Add(Me.imgExitCompare)
        Me.Controls.Add(Me.frmCycles)
        Me.Controls.Add(Me.frmCompare)
        Me.Controls.Add(Me.frmAbout)
        Me.Controls.Add(Me.frmSettingsHeader)
        Me.Controls.Add(Me.frmLucid)
        Me.Controls.Add(Me.frmSettings)
        Me.Controls.Add(Me.frmLeft)
        Me.Controls.Add(Me.frmHeader)
        Me.Controls.Add(Me.frmDreams)
        Me.Controls.Add(Me.lstSort)
        Me.Controls.Add(Me.rtfSave)
        Me.Controls.Add(Me.rtfMerlin)
        Me.Controls.Add(Me.rtfSearch)
        Me.Controls.Add(Me.lstCyclesData)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Agent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "formLD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Liquid Dream II"
        Me.frmDreams.ResumeLayout(False)
        Me.frmHeader.ResumeLayout(False)
        Me.frmLeft.ResumeLayout(False)
        Me.frmSettings.ResumeLayout(False)
        Me.frmLucid.ResumeLayout(False)
        Me.frmSettingsHeader.ResumeLayout(False)
        Me.frmAbout.ResumeLayout(False)
        Me.frmCompare.ResumeLayout(False)
        Me.frmCycles.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
