<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class postscript_32_deals
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Form_Initialize()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents txtTopScore As System.Windows.Forms.TextBox
	Public WithEvents cboStartDeal As System.Windows.Forms.ComboBox
	Public WithEvents fr_cha_partn As System.Windows.Forms.GroupBox
	Public WithEvents sldWeekOff As System.Windows.Forms.HScrollBar
	Public WithEvents _optPlayDay_6 As System.Windows.Forms.RadioButton
	Public WithEvents _optPlayDay_5 As System.Windows.Forms.RadioButton
	Public WithEvents _optPlayDay_4 As System.Windows.Forms.RadioButton
	Public WithEvents _optPlayDay_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optPlayDay_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optPlayDay_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optPlayDay_0 As System.Windows.Forms.RadioButton
	Public WithEvents frAskDays As System.Windows.Forms.GroupBox
	Public WithEvents frFacit_standard As System.Windows.Forms.GroupBox
	Public WithEvents cboHeader As System.Windows.Forms.ComboBox
	Public WithEvents frAutoDate As System.Windows.Forms.GroupBox
	Public WithEvents frAutoText As System.Windows.Forms.GroupBox
	Public WithEvents cmdStart As System.Windows.Forms.Button
	Public WithEvents lblDate As System.Windows.Forms.Label
	Public WithEvents lblTopScore As System.Windows.Forms.Label
	Public WithEvents lblFileNme As System.Windows.Forms.Label
	Public WithEvents lblStopDeal As System.Windows.Forms.Label
	Public WithEvents lblStartDeal As System.Windows.Forms.Label
	Public WithEvents lblHead As System.Windows.Forms.Label
	Public WithEvents lblWritingNow As System.Windows.Forms.Label
	Public WithEvents optPlayDay As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(postscript_32_deals))
        Me.txtTopScore = New System.Windows.Forms.TextBox()
        Me.cboStartDeal = New System.Windows.Forms.ComboBox()
        Me.fr_cha_partn = New System.Windows.Forms.GroupBox()
        Me.optChangePartnersNo = New System.Windows.Forms.RadioButton()
        Me.optChangePartnersYes = New System.Windows.Forms.RadioButton()
        Me.sldWeekOff = New System.Windows.Forms.HScrollBar()
        Me.frAskDays = New System.Windows.Forms.GroupBox()
        Me._optPlayDay_6 = New System.Windows.Forms.RadioButton()
        Me._optPlayDay_5 = New System.Windows.Forms.RadioButton()
        Me._optPlayDay_4 = New System.Windows.Forms.RadioButton()
        Me._optPlayDay_3 = New System.Windows.Forms.RadioButton()
        Me._optPlayDay_2 = New System.Windows.Forms.RadioButton()
        Me._optPlayDay_1 = New System.Windows.Forms.RadioButton()
        Me._optPlayDay_0 = New System.Windows.Forms.RadioButton()
        Me.frFacit_standard = New System.Windows.Forms.GroupBox()
        Me.optDealAmount28 = New System.Windows.Forms.RadioButton()
        Me.optDealAmount24 = New System.Windows.Forms.RadioButton()
        Me.optDealAmount36 = New System.Windows.Forms.RadioButton()
        Me.optDealAmount32 = New System.Windows.Forms.RadioButton()
        Me.cboHeader = New System.Windows.Forms.ComboBox()
        Me.frAutoDate = New System.Windows.Forms.GroupBox()
        Me.optAutomaticDateNo = New System.Windows.Forms.RadioButton()
        Me.optAutomaticDateYes = New System.Windows.Forms.RadioButton()
        Me.frAutoText = New System.Windows.Forms.GroupBox()
        Me.optAutoTextNo = New System.Windows.Forms.RadioButton()
        Me.optAutoTextYes = New System.Windows.Forms.RadioButton()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblTopScore = New System.Windows.Forms.Label()
        Me.lblFileNme = New System.Windows.Forms.Label()
        Me.lblStopDeal = New System.Windows.Forms.Label()
        Me.lblStartDeal = New System.Windows.Forms.Label()
        Me.lblHead = New System.Windows.Forms.Label()
        Me.lblWritingNow = New System.Windows.Forms.Label()
        Me.optPlayDay = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.MyDlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.txtHeader = New System.Windows.Forms.TextBox()
        Me.lblSlide = New System.Windows.Forms.Label()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.lblFileNamePS = New System.Windows.Forms.Label()
        Me.lblFileNamePDF = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnShowArrowNo = New System.Windows.Forms.RadioButton()
        Me.btnShowArrowYes = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtScoreKeeper = New System.Windows.Forms.TextBox()
        Me.fr_cha_partn.SuspendLayout()
        Me.frAskDays.SuspendLayout()
        Me.frFacit_standard.SuspendLayout()
        Me.frAutoDate.SuspendLayout()
        Me.frAutoText.SuspendLayout()
        CType(Me.optPlayDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTopScore
        '
        Me.txtTopScore.AcceptsReturn = True
        Me.txtTopScore.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTopScore.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTopScore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTopScore.Location = New System.Drawing.Point(535, 112)
        Me.txtTopScore.MaxLength = 0
        Me.txtTopScore.Name = "txtTopScore"
        Me.txtTopScore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTopScore.Size = New System.Drawing.Size(109, 25)
        Me.txtTopScore.TabIndex = 46
        Me.txtTopScore.Text = "TopScore"
        Me.txtTopScore.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboStartDeal
        '
        Me.cboStartDeal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStartDeal.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cboStartDeal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartDeal.ForeColor = System.Drawing.Color.Black
        Me.cboStartDeal.Location = New System.Drawing.Point(849, 241)
        Me.cboStartDeal.Name = "cboStartDeal"
        Me.cboStartDeal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboStartDeal.Size = New System.Drawing.Size(63, 26)
        Me.cboStartDeal.TabIndex = 31
        '
        'fr_cha_partn
        '
        Me.fr_cha_partn.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.fr_cha_partn.Controls.Add(Me.optChangePartnersNo)
        Me.fr_cha_partn.Controls.Add(Me.optChangePartnersYes)
        Me.fr_cha_partn.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fr_cha_partn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fr_cha_partn.Location = New System.Drawing.Point(195, 138)
        Me.fr_cha_partn.Name = "fr_cha_partn"
        Me.fr_cha_partn.Padding = New System.Windows.Forms.Padding(0)
        Me.fr_cha_partn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fr_cha_partn.Size = New System.Drawing.Size(170, 53)
        Me.fr_cha_partn.TabIndex = 24
        Me.fr_cha_partn.TabStop = False
        Me.fr_cha_partn.Text = "Change Partners"
        '
        'optChangePartnersNo
        '
        Me.optChangePartnersNo.AutoSize = True
        Me.optChangePartnersNo.Location = New System.Drawing.Point(102, 22)
        Me.optChangePartnersNo.Name = "optChangePartnersNo"
        Me.optChangePartnersNo.Size = New System.Drawing.Size(47, 21)
        Me.optChangePartnersNo.TabIndex = 1
        Me.optChangePartnersNo.TabStop = True
        Me.optChangePartnersNo.Text = "No"
        Me.optChangePartnersNo.UseVisualStyleBackColor = True
        '
        'optChangePartnersYes
        '
        Me.optChangePartnersYes.AutoSize = True
        Me.optChangePartnersYes.Checked = True
        Me.optChangePartnersYes.Location = New System.Drawing.Point(20, 21)
        Me.optChangePartnersYes.Name = "optChangePartnersYes"
        Me.optChangePartnersYes.Size = New System.Drawing.Size(53, 21)
        Me.optChangePartnersYes.TabIndex = 0
        Me.optChangePartnersYes.TabStop = True
        Me.optChangePartnersYes.Text = "Yes"
        Me.optChangePartnersYes.UseVisualStyleBackColor = True
        '
        'sldWeekOff
        '
        Me.sldWeekOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.sldWeekOff.LargeChange = 1
        Me.sldWeekOff.Location = New System.Drawing.Point(206, 261)
        Me.sldWeekOff.Maximum = 15
        Me.sldWeekOff.Minimum = -15
        Me.sldWeekOff.Name = "sldWeekOff"
        Me.sldWeekOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sldWeekOff.Size = New System.Drawing.Size(281, 32)
        Me.sldWeekOff.TabIndex = 23
        Me.sldWeekOff.TabStop = True
        '
        'frAskDays
        '
        Me.frAskDays.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.frAskDays.Controls.Add(Me._optPlayDay_6)
        Me.frAskDays.Controls.Add(Me._optPlayDay_5)
        Me.frAskDays.Controls.Add(Me._optPlayDay_4)
        Me.frAskDays.Controls.Add(Me._optPlayDay_3)
        Me.frAskDays.Controls.Add(Me._optPlayDay_2)
        Me.frAskDays.Controls.Add(Me._optPlayDay_1)
        Me.frAskDays.Controls.Add(Me._optPlayDay_0)
        Me.frAskDays.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frAskDays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frAskDays.Location = New System.Drawing.Point(650, 80)
        Me.frAskDays.Name = "frAskDays"
        Me.frAskDays.Padding = New System.Windows.Forms.Padding(0)
        Me.frAskDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frAskDays.Size = New System.Drawing.Size(157, 228)
        Me.frAskDays.TabIndex = 15
        Me.frAskDays.TabStop = False
        Me.frAskDays.Text = "Select Day"
        '
        '_optPlayDay_6
        '
        Me._optPlayDay_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._optPlayDay_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPlayDay_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPlayDay.SetIndex(Me._optPlayDay_6, CType(6, Short))
        Me._optPlayDay_6.Location = New System.Drawing.Point(15, 195)
        Me._optPlayDay_6.Name = "_optPlayDay_6"
        Me._optPlayDay_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPlayDay_6.Size = New System.Drawing.Size(120, 20)
        Me._optPlayDay_6.TabIndex = 22
        Me._optPlayDay_6.TabStop = True
        Me._optPlayDay_6.Text = "Sunday"
        Me._optPlayDay_6.UseVisualStyleBackColor = False
        '
        '_optPlayDay_5
        '
        Me._optPlayDay_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._optPlayDay_5.Checked = True
        Me._optPlayDay_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPlayDay_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPlayDay.SetIndex(Me._optPlayDay_5, CType(5, Short))
        Me._optPlayDay_5.Location = New System.Drawing.Point(15, 166)
        Me._optPlayDay_5.Name = "_optPlayDay_5"
        Me._optPlayDay_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPlayDay_5.Size = New System.Drawing.Size(120, 20)
        Me._optPlayDay_5.TabIndex = 21
        Me._optPlayDay_5.TabStop = True
        Me._optPlayDay_5.Text = "Saturday"
        Me._optPlayDay_5.UseVisualStyleBackColor = False
        '
        '_optPlayDay_4
        '
        Me._optPlayDay_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._optPlayDay_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPlayDay_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPlayDay.SetIndex(Me._optPlayDay_4, CType(4, Short))
        Me._optPlayDay_4.Location = New System.Drawing.Point(15, 137)
        Me._optPlayDay_4.Name = "_optPlayDay_4"
        Me._optPlayDay_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPlayDay_4.Size = New System.Drawing.Size(120, 20)
        Me._optPlayDay_4.TabIndex = 20
        Me._optPlayDay_4.TabStop = True
        Me._optPlayDay_4.Text = "Friday"
        Me._optPlayDay_4.UseVisualStyleBackColor = False
        '
        '_optPlayDay_3
        '
        Me._optPlayDay_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._optPlayDay_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPlayDay_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPlayDay.SetIndex(Me._optPlayDay_3, CType(3, Short))
        Me._optPlayDay_3.Location = New System.Drawing.Point(15, 108)
        Me._optPlayDay_3.Name = "_optPlayDay_3"
        Me._optPlayDay_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPlayDay_3.Size = New System.Drawing.Size(120, 20)
        Me._optPlayDay_3.TabIndex = 19
        Me._optPlayDay_3.TabStop = True
        Me._optPlayDay_3.Text = "Thursday"
        Me._optPlayDay_3.UseVisualStyleBackColor = False
        '
        '_optPlayDay_2
        '
        Me._optPlayDay_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._optPlayDay_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPlayDay_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPlayDay.SetIndex(Me._optPlayDay_2, CType(2, Short))
        Me._optPlayDay_2.Location = New System.Drawing.Point(15, 79)
        Me._optPlayDay_2.Name = "_optPlayDay_2"
        Me._optPlayDay_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPlayDay_2.Size = New System.Drawing.Size(120, 20)
        Me._optPlayDay_2.TabIndex = 18
        Me._optPlayDay_2.TabStop = True
        Me._optPlayDay_2.Text = "Wednesday"
        Me._optPlayDay_2.UseVisualStyleBackColor = False
        '
        '_optPlayDay_1
        '
        Me._optPlayDay_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._optPlayDay_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPlayDay_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPlayDay.SetIndex(Me._optPlayDay_1, CType(1, Short))
        Me._optPlayDay_1.Location = New System.Drawing.Point(15, 50)
        Me._optPlayDay_1.Name = "_optPlayDay_1"
        Me._optPlayDay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPlayDay_1.Size = New System.Drawing.Size(120, 20)
        Me._optPlayDay_1.TabIndex = 17
        Me._optPlayDay_1.TabStop = True
        Me._optPlayDay_1.Text = "Tuesday"
        Me._optPlayDay_1.UseVisualStyleBackColor = False
        '
        '_optPlayDay_0
        '
        Me._optPlayDay_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._optPlayDay_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPlayDay_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPlayDay.SetIndex(Me._optPlayDay_0, CType(0, Short))
        Me._optPlayDay_0.Location = New System.Drawing.Point(15, 21)
        Me._optPlayDay_0.Name = "_optPlayDay_0"
        Me._optPlayDay_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPlayDay_0.Size = New System.Drawing.Size(120, 20)
        Me._optPlayDay_0.TabIndex = 16
        Me._optPlayDay_0.TabStop = True
        Me._optPlayDay_0.Text = "Monday"
        Me._optPlayDay_0.UseVisualStyleBackColor = False
        '
        'frFacit_standard
        '
        Me.frFacit_standard.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.frFacit_standard.Controls.Add(Me.optDealAmount28)
        Me.frFacit_standard.Controls.Add(Me.optDealAmount24)
        Me.frFacit_standard.Controls.Add(Me.optDealAmount36)
        Me.frFacit_standard.Controls.Add(Me.optDealAmount32)
        Me.frFacit_standard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frFacit_standard.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frFacit_standard.Location = New System.Drawing.Point(384, 80)
        Me.frFacit_standard.Name = "frFacit_standard"
        Me.frFacit_standard.Padding = New System.Windows.Forms.Padding(0)
        Me.frFacit_standard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frFacit_standard.Size = New System.Drawing.Size(133, 111)
        Me.frFacit_standard.TabIndex = 12
        Me.frFacit_standard.TabStop = False
        Me.frFacit_standard.Text = "Deal amount"
        '
        'optDealAmount28
        '
        Me.optDealAmount28.AutoSize = True
        Me.optDealAmount28.Location = New System.Drawing.Point(16, 81)
        Me.optDealAmount28.Name = "optDealAmount28"
        Me.optDealAmount28.Size = New System.Drawing.Size(45, 21)
        Me.optDealAmount28.TabIndex = 3
        Me.optDealAmount28.Text = "28"
        Me.optDealAmount28.UseVisualStyleBackColor = True
        '
        'optDealAmount24
        '
        Me.optDealAmount24.AutoSize = True
        Me.optDealAmount24.Checked = True
        Me.optDealAmount24.Location = New System.Drawing.Point(16, 21)
        Me.optDealAmount24.Name = "optDealAmount24"
        Me.optDealAmount24.Size = New System.Drawing.Size(45, 21)
        Me.optDealAmount24.TabIndex = 2
        Me.optDealAmount24.TabStop = True
        Me.optDealAmount24.Text = "24"
        Me.optDealAmount24.UseVisualStyleBackColor = True
        '
        'optDealAmount36
        '
        Me.optDealAmount36.AutoSize = True
        Me.optDealAmount36.Location = New System.Drawing.Point(81, 81)
        Me.optDealAmount36.Name = "optDealAmount36"
        Me.optDealAmount36.Size = New System.Drawing.Size(45, 21)
        Me.optDealAmount36.TabIndex = 1
        Me.optDealAmount36.Text = "36"
        Me.optDealAmount36.UseVisualStyleBackColor = True
        '
        'optDealAmount32
        '
        Me.optDealAmount32.AutoSize = True
        Me.optDealAmount32.Location = New System.Drawing.Point(81, 19)
        Me.optDealAmount32.Name = "optDealAmount32"
        Me.optDealAmount32.Size = New System.Drawing.Size(45, 21)
        Me.optDealAmount32.TabIndex = 0
        Me.optDealAmount32.Text = "32"
        Me.optDealAmount32.UseVisualStyleBackColor = True
        '
        'cboHeader
        '
        Me.cboHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboHeader.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cboHeader.ForeColor = System.Drawing.Color.Black
        Me.cboHeader.Location = New System.Drawing.Point(12, 3)
        Me.cboHeader.Name = "cboHeader"
        Me.cboHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeader.Size = New System.Drawing.Size(912, 26)
        Me.cboHeader.TabIndex = 11
        Me.cboHeader.Text = "cboHead"
        Me.cboHeader.Visible = False
        '
        'frAutoDate
        '
        Me.frAutoDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.frAutoDate.Controls.Add(Me.optAutomaticDateNo)
        Me.frAutoDate.Controls.Add(Me.optAutomaticDateYes)
        Me.frAutoDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frAutoDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frAutoDate.Location = New System.Drawing.Point(195, 80)
        Me.frAutoDate.Name = "frAutoDate"
        Me.frAutoDate.Padding = New System.Windows.Forms.Padding(0)
        Me.frAutoDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frAutoDate.Size = New System.Drawing.Size(170, 50)
        Me.frAutoDate.TabIndex = 8
        Me.frAutoDate.TabStop = False
        Me.frAutoDate.Text = "Automatic Date"
        '
        'optAutomaticDateNo
        '
        Me.optAutomaticDateNo.AutoSize = True
        Me.optAutomaticDateNo.Location = New System.Drawing.Point(102, 21)
        Me.optAutomaticDateNo.Name = "optAutomaticDateNo"
        Me.optAutomaticDateNo.Size = New System.Drawing.Size(47, 21)
        Me.optAutomaticDateNo.TabIndex = 1
        Me.optAutomaticDateNo.TabStop = True
        Me.optAutomaticDateNo.Text = "No"
        Me.optAutomaticDateNo.UseVisualStyleBackColor = True
        '
        'optAutomaticDateYes
        '
        Me.optAutomaticDateYes.AutoSize = True
        Me.optAutomaticDateYes.Checked = True
        Me.optAutomaticDateYes.Location = New System.Drawing.Point(20, 21)
        Me.optAutomaticDateYes.Name = "optAutomaticDateYes"
        Me.optAutomaticDateYes.Size = New System.Drawing.Size(53, 21)
        Me.optAutomaticDateYes.TabIndex = 0
        Me.optAutomaticDateYes.TabStop = True
        Me.optAutomaticDateYes.Text = "Yes"
        Me.optAutomaticDateYes.UseVisualStyleBackColor = True
        '
        'frAutoText
        '
        Me.frAutoText.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.frAutoText.Controls.Add(Me.optAutoTextNo)
        Me.frAutoText.Controls.Add(Me.optAutoTextYes)
        Me.frAutoText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frAutoText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frAutoText.Location = New System.Drawing.Point(10, 80)
        Me.frAutoText.Name = "frAutoText"
        Me.frAutoText.Padding = New System.Windows.Forms.Padding(0)
        Me.frAutoText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frAutoText.Size = New System.Drawing.Size(163, 50)
        Me.frAutoText.TabIndex = 5
        Me.frAutoText.TabStop = False
        Me.frAutoText.Text = "Use Combo Texts?"
        '
        'optAutoTextNo
        '
        Me.optAutoTextNo.AutoSize = True
        Me.optAutoTextNo.Location = New System.Drawing.Point(99, 23)
        Me.optAutoTextNo.Name = "optAutoTextNo"
        Me.optAutoTextNo.Size = New System.Drawing.Size(47, 21)
        Me.optAutoTextNo.TabIndex = 1
        Me.optAutoTextNo.Text = "No"
        Me.optAutoTextNo.UseVisualStyleBackColor = True
        '
        'optAutoTextYes
        '
        Me.optAutoTextYes.AutoSize = True
        Me.optAutoTextYes.Checked = True
        Me.optAutoTextYes.Location = New System.Drawing.Point(16, 23)
        Me.optAutoTextYes.Name = "optAutoTextYes"
        Me.optAutoTextYes.Size = New System.Drawing.Size(53, 21)
        Me.optAutoTextYes.TabIndex = 0
        Me.optAutoTextYes.TabStop = True
        Me.optAutoTextYes.Text = "Yes"
        Me.optAutoTextYes.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.Color.Yellow
        Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStart.Location = New System.Drawing.Point(849, 123)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStart.Size = New System.Drawing.Size(62, 34)
        Me.cmdStart.TabIndex = 2
        Me.cmdStart.Text = "Start"
        Me.cmdStart.UseVisualStyleBackColor = False
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDate.Location = New System.Drawing.Point(248, 227)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDate.Size = New System.Drawing.Size(187, 29)
        Me.lblDate.TabIndex = 51
        Me.lblDate.Text = "Week scrolling"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblDate.Visible = False
        '
        'lblTopScore
        '
        Me.lblTopScore.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTopScore.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTopScore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTopScore.Location = New System.Drawing.Point(532, 87)
        Me.lblTopScore.Name = "lblTopScore"
        Me.lblTopScore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTopScore.Size = New System.Drawing.Size(112, 22)
        Me.lblTopScore.TabIndex = 47
        Me.lblTopScore.Text = "TopScore"
        Me.lblTopScore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFileNme
        '
        Me.lblFileNme.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFileNme.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileNme.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileNme.Location = New System.Drawing.Point(19, 322)
        Me.lblFileNme.Name = "lblFileNme"
        Me.lblFileNme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileNme.Size = New System.Drawing.Size(130, 22)
        Me.lblFileNme.TabIndex = 36
        Me.lblFileNme.Text = "File Name PS:"
        Me.lblFileNme.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStopDeal
        '
        Me.lblStopDeal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblStopDeal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStopDeal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStopDeal.Location = New System.Drawing.Point(813, 271)
        Me.lblStopDeal.Name = "lblStopDeal"
        Me.lblStopDeal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStopDeal.Size = New System.Drawing.Size(134, 22)
        Me.lblStopDeal.TabIndex = 35
        Me.lblStopDeal.Text = "Stop Deal #"
        Me.lblStopDeal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblStartDeal
        '
        Me.lblStartDeal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblStartDeal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStartDeal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStartDeal.Location = New System.Drawing.Point(813, 216)
        Me.lblStartDeal.Name = "lblStartDeal"
        Me.lblStartDeal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStartDeal.Size = New System.Drawing.Size(134, 22)
        Me.lblStartDeal.TabIndex = 33
        Me.lblStartDeal.Text = "Start Deal #"
        Me.lblStartDeal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHead
        '
        Me.lblHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHead.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHead.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHead.Location = New System.Drawing.Point(13, 38)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHead.Size = New System.Drawing.Size(218, 34)
        Me.lblHead.TabIndex = 30
        Me.lblHead.Text = "Used header text"
        Me.lblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWritingNow
        '
        Me.lblWritingNow.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblWritingNow.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWritingNow.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWritingNow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblWritingNow.Location = New System.Drawing.Point(823, 87)
        Me.lblWritingNow.Name = "lblWritingNow"
        Me.lblWritingNow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWritingNow.Size = New System.Drawing.Size(124, 29)
        Me.lblWritingNow.TabIndex = 4
        Me.lblWritingNow.Text = "Printing"
        Me.lblWritingNow.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblWritingNow.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.Yellow
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Location = New System.Drawing.Point(849, 174)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(62, 34)
        Me.cmdPrint.TabIndex = 52
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'MyDlgOpen
        '
        Me.MyDlgOpen.FileName = "MyDlgOpen"
        '
        'txtHeader
        '
        Me.txtHeader.Font = New System.Drawing.Font("Arial", 13.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeader.Location = New System.Drawing.Point(237, 38)
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.Size = New System.Drawing.Size(687, 34)
        Me.txtHeader.TabIndex = 53
        Me.txtHeader.Text = "Header text"
        '
        'lblSlide
        '
        Me.lblSlide.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSlide.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSlide.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlide.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSlide.Location = New System.Drawing.Point(13, 264)
        Me.lblSlide.Name = "lblSlide"
        Me.lblSlide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSlide.Size = New System.Drawing.Size(187, 29)
        Me.lblSlide.TabIndex = 54
        Me.lblSlide.Text = "Week scrolling"
        Me.lblSlide.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblSlide.Visible = False
        '
        'lblFileName
        '
        Me.lblFileName.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileName.Location = New System.Drawing.Point(19, 344)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileName.Size = New System.Drawing.Size(130, 22)
        Me.lblFileName.TabIndex = 55
        Me.lblFileName.Text = "File Name PDF:"
        Me.lblFileName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFileNamePS
        '
        Me.lblFileNamePS.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFileNamePS.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileNamePS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileNamePS.Location = New System.Drawing.Point(155, 322)
        Me.lblFileNamePS.Name = "lblFileNamePS"
        Me.lblFileNamePS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileNamePS.Size = New System.Drawing.Size(792, 22)
        Me.lblFileNamePS.TabIndex = 56
        Me.lblFileNamePS.Text = "File Name PS"
        Me.lblFileNamePS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFileNamePDF
        '
        Me.lblFileNamePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFileNamePDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileNamePDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileNamePDF.Location = New System.Drawing.Point(155, 344)
        Me.lblFileNamePDF.Name = "lblFileNamePDF"
        Me.lblFileNamePDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileNamePDF.Size = New System.Drawing.Size(792, 22)
        Me.lblFileNamePDF.TabIndex = 57
        Me.lblFileNamePDF.Text = "File Name PDF"
        Me.lblFileNamePDF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.btnShowArrowNo)
        Me.GroupBox1.Controls.Add(Me.btnShowArrowYes)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GroupBox1.Location = New System.Drawing.Point(10, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(163, 55)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Show arrow?"
        '
        'btnShowArrowNo
        '
        Me.btnShowArrowNo.AutoSize = True
        Me.btnShowArrowNo.Location = New System.Drawing.Point(97, 21)
        Me.btnShowArrowNo.Name = "btnShowArrowNo"
        Me.btnShowArrowNo.Size = New System.Drawing.Size(47, 21)
        Me.btnShowArrowNo.TabIndex = 1
        Me.btnShowArrowNo.Text = "No"
        Me.btnShowArrowNo.UseVisualStyleBackColor = True
        '
        'btnShowArrowYes
        '
        Me.btnShowArrowYes.AutoSize = True
        Me.btnShowArrowYes.Checked = True
        Me.btnShowArrowYes.Location = New System.Drawing.Point(16, 23)
        Me.btnShowArrowYes.Name = "btnShowArrowYes"
        Me.btnShowArrowYes.Size = New System.Drawing.Size(53, 21)
        Me.btnShowArrowYes.TabIndex = 0
        Me.btnShowArrowYes.TabStop = True
        Me.btnShowArrowYes.Text = "Yes"
        Me.btnShowArrowYes.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(532, 159)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(112, 64)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Scorekeeper initials (max 3 characters)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtScoreKeeper
        '
        Me.txtScoreKeeper.AcceptsReturn = True
        Me.txtScoreKeeper.BackColor = System.Drawing.SystemColors.Window
        Me.txtScoreKeeper.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtScoreKeeper.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtScoreKeeper.Location = New System.Drawing.Point(535, 242)
        Me.txtScoreKeeper.MaxLength = 0
        Me.txtScoreKeeper.Name = "txtScoreKeeper"
        Me.txtScoreKeeper.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtScoreKeeper.Size = New System.Drawing.Size(109, 25)
        Me.txtScoreKeeper.TabIndex = 59
        Me.txtScoreKeeper.Text = "nme"
        Me.txtScoreKeeper.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'postscript_32_deals
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(959, 403)
        Me.Controls.Add(Me.txtScoreKeeper)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblFileNamePDF)
        Me.Controls.Add(Me.lblFileNamePS)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.lblSlide)
        Me.Controls.Add(Me.txtHeader)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.txtTopScore)
        Me.Controls.Add(Me.cboStartDeal)
        Me.Controls.Add(Me.fr_cha_partn)
        Me.Controls.Add(Me.sldWeekOff)
        Me.Controls.Add(Me.frAskDays)
        Me.Controls.Add(Me.frFacit_standard)
        Me.Controls.Add(Me.cboHeader)
        Me.Controls.Add(Me.frAutoDate)
        Me.Controls.Add(Me.frAutoText)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblTopScore)
        Me.Controls.Add(Me.lblFileNme)
        Me.Controls.Add(Me.lblStopDeal)
        Me.Controls.Add(Me.lblStartDeal)
        Me.Controls.Add(Me.lblHead)
        Me.Controls.Add(Me.lblWritingNow)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(132, 154)
        Me.Name = "postscript_32_deals"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "General Scoresheets for PostScript"
        Me.fr_cha_partn.ResumeLayout(False)
        Me.fr_cha_partn.PerformLayout()
        Me.frAskDays.ResumeLayout(False)
        Me.frFacit_standard.ResumeLayout(False)
        Me.frFacit_standard.PerformLayout()
        Me.frAutoDate.ResumeLayout(False)
        Me.frAutoDate.PerformLayout()
        Me.frAutoText.ResumeLayout(False)
        Me.frAutoText.PerformLayout()
        CType(Me.optPlayDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optChangePartnersNo As System.Windows.Forms.RadioButton
    Friend WithEvents optChangePartnersYes As System.Windows.Forms.RadioButton
    Friend WithEvents optDealAmount24 As System.Windows.Forms.RadioButton
    Friend WithEvents optDealAmount36 As System.Windows.Forms.RadioButton
    Friend WithEvents optDealAmount32 As System.Windows.Forms.RadioButton
    Friend WithEvents optAutomaticDateNo As System.Windows.Forms.RadioButton
    Friend WithEvents optAutomaticDateYes As System.Windows.Forms.RadioButton
    Friend WithEvents optAutoTextNo As System.Windows.Forms.RadioButton
    Friend WithEvents optAutoTextYes As System.Windows.Forms.RadioButton
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents MyDlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtHeader As System.Windows.Forms.TextBox
    Public WithEvents lblSlide As System.Windows.Forms.Label
    Public WithEvents lblFileName As System.Windows.Forms.Label
    Public WithEvents lblFileNamePS As System.Windows.Forms.Label
    Public WithEvents lblFileNamePDF As System.Windows.Forms.Label
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnShowArrowNo As System.Windows.Forms.RadioButton
    Friend WithEvents btnShowArrowYes As System.Windows.Forms.RadioButton
    Friend WithEvents optDealAmount28 As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtScoreKeeper As System.Windows.Forms.TextBox
#End Region
End Class
