Partial Class DigitSpan
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabCtlDigitSpanTest = New System.Windows.Forms.TabControl()
        Me.pgA00ExitDigitSpanPage = New System.Windows.Forms.TabPage()
        Me.lblVersionInfo = New System.Windows.Forms.Label()
        Me.btnA01ExitDigitSpan = New System.Windows.Forms.Button()
        Me.lblCopyrightNotice = New System.Windows.Forms.Label()
        Me.pgB00LoginPage = New System.Windows.Forms.TabPage()
        Me.lblB00LoginText = New System.Windows.Forms.Label()
        Me.btnB03ClickToLogin = New System.Windows.Forms.Button()
        Me.lblB02Password = New System.Windows.Forms.Label()
        Me.txtB02Password = New System.Windows.Forms.TextBox()
        Me.lblB01UserName = New System.Windows.Forms.Label()
        Me.txtB01Username = New System.Windows.Forms.TextBox()
        Me.pgC00DemographicsPage = New System.Windows.Forms.TabPage()
        Me.btnC05CancelRecord = New System.Windows.Forms.Button()
        Me.lblDataAutoSaved = New System.Windows.Forms.Label()
        Me.btnC04BrowseForFiles = New System.Windows.Forms.Button()
        Me.btnC03SaveCurrentRecord = New System.Windows.Forms.Button()
        Me.btnC02LoadSavedRecord = New System.Windows.Forms.Button()
        Me.btnC01CreateNewRecord = New System.Windows.Forms.Button()
        Me.cboDBF06 = New System.Windows.Forms.ComboBox()
        Me.cboDBF05 = New System.Windows.Forms.ComboBox()
        Me.cboDBF07 = New System.Windows.Forms.ComboBox()
        Me.cboDBF09 = New System.Windows.Forms.ComboBox()
        Me.cboDBF12 = New System.Windows.Forms.ComboBox()
        Me.cboDBF04 = New System.Windows.Forms.ComboBox()
        Me.cboDBF08 = New System.Windows.Forms.ComboBox()
        Me.cboDBF10 = New System.Windows.Forms.ComboBox()
        Me.cboDBF11 = New System.Windows.Forms.ComboBox()
        Me.cboDBF13 = New System.Windows.Forms.ComboBox()
        Me.cboDBF14 = New System.Windows.Forms.ComboBox()
        Me.cboDBF15 = New System.Windows.Forms.ComboBox()
        Me.cboDBF03 = New System.Windows.Forms.ComboBox()
        Me.cboDBF16 = New System.Windows.Forms.ComboBox()
        Me.cboDBF17 = New System.Windows.Forms.ComboBox()
        Me.cboDBF18 = New System.Windows.Forms.ComboBox()
        Me.cboDBF19 = New System.Windows.Forms.ComboBox()
        Me.cboDBF20 = New System.Windows.Forms.ComboBox()
        Me.cboDBF02 = New System.Windows.Forms.ComboBox()
        Me.cboDBF01 = New System.Windows.Forms.ComboBox()
        Me.txtDBF17 = New System.Windows.Forms.TextBox()
        Me.txtDBF18 = New System.Windows.Forms.TextBox()
        Me.txtDBF19 = New System.Windows.Forms.TextBox()
        Me.txtDBF14 = New System.Windows.Forms.TextBox()
        Me.txtDBF16 = New System.Windows.Forms.TextBox()
        Me.txtDBF20 = New System.Windows.Forms.TextBox()
        Me.txtDBF12 = New System.Windows.Forms.TextBox()
        Me.txtDBF13 = New System.Windows.Forms.TextBox()
        Me.txtDBF15 = New System.Windows.Forms.TextBox()
        Me.txtDBF06 = New System.Windows.Forms.TextBox()
        Me.txtDBF07 = New System.Windows.Forms.TextBox()
        Me.txtDBF08 = New System.Windows.Forms.TextBox()
        Me.txtDBF09 = New System.Windows.Forms.TextBox()
        Me.txtDBF05 = New System.Windows.Forms.TextBox()
        Me.txtDBF10 = New System.Windows.Forms.TextBox()
        Me.txtDBF11 = New System.Windows.Forms.TextBox()
        Me.txtDBF02 = New System.Windows.Forms.TextBox()
        Me.txtDBF03 = New System.Windows.Forms.TextBox()
        Me.txtDBF04 = New System.Windows.Forms.TextBox()
        Me.txtDBF01 = New System.Windows.Forms.TextBox()
        Me.pgD00DigitSpanTest = New System.Windows.Forms.TabPage()
        Me.btnD01StartTestV2 = New System.Windows.Forms.Button()
        Me.lblD20SingleDigit = New System.Windows.Forms.Label()
        Me.txtD01InstructionsPanel = New System.Windows.Forms.TextBox()
        Me.gbD05Keyboard = New System.Windows.Forms.GroupBox()
        Me.btnD05_BackSpace = New System.Windows.Forms.Button()
        Me.btnD05_Next = New System.Windows.Forms.Button()
        Me.lblD05DisplayArea = New System.Windows.Forms.Label()
        Me.btnD05_Help = New System.Windows.Forms.Button()
        Me.btnD05_Clear = New System.Windows.Forms.Button()
        Me.btnD05_0 = New System.Windows.Forms.Button()
        Me.btnD05_8 = New System.Windows.Forms.Button()
        Me.btnD05_9 = New System.Windows.Forms.Button()
        Me.btnD05_7 = New System.Windows.Forms.Button()
        Me.btnD05_6 = New System.Windows.Forms.Button()
        Me.btnD05_5 = New System.Windows.Forms.Button()
        Me.btnD05_4 = New System.Windows.Forms.Button()
        Me.btnD05_3 = New System.Windows.Forms.Button()
        Me.btnD05_2 = New System.Windows.Forms.Button()
        Me.btnD05_1 = New System.Windows.Forms.Button()
        Me.pgE00Reports = New System.Windows.Forms.TabPage()
        Me.btnE50ConvertDSTToDAT = New System.Windows.Forms.Button()
        Me.txtE01CurrentOptionsList = New System.Windows.Forms.TextBox()
        Me.dlgC04BrowseForLocation = New System.Windows.Forms.SaveFileDialog()
        Me.dlgC02BrowseForFile = New System.Windows.Forms.OpenFileDialog()
        Me.timD19TimerControl = New System.Windows.Forms.Timer(Me.components)
        Me.TabCtlDigitSpanTest.SuspendLayout()
        Me.pgA00ExitDigitSpanPage.SuspendLayout()
        Me.pgB00LoginPage.SuspendLayout()
        Me.pgC00DemographicsPage.SuspendLayout()
        Me.pgD00DigitSpanTest.SuspendLayout()
        Me.gbD05Keyboard.SuspendLayout()
        Me.pgE00Reports.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCtlDigitSpanTest
        '
        Me.TabCtlDigitSpanTest.Controls.Add(Me.pgA00ExitDigitSpanPage)
        Me.TabCtlDigitSpanTest.Controls.Add(Me.pgB00LoginPage)
        Me.TabCtlDigitSpanTest.Controls.Add(Me.pgC00DemographicsPage)
        Me.TabCtlDigitSpanTest.Controls.Add(Me.pgD00DigitSpanTest)
        Me.TabCtlDigitSpanTest.Controls.Add(Me.pgE00Reports)
        Me.TabCtlDigitSpanTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabCtlDigitSpanTest.Location = New System.Drawing.Point(12, 12)
        Me.TabCtlDigitSpanTest.Multiline = True
        Me.TabCtlDigitSpanTest.Name = "TabCtlDigitSpanTest"
        Me.TabCtlDigitSpanTest.SelectedIndex = 0
        Me.TabCtlDigitSpanTest.Size = New System.Drawing.Size(848, 553)
        Me.TabCtlDigitSpanTest.TabIndex = 0
        '
        'pgA00ExitDigitSpanPage
        '
        Me.pgA00ExitDigitSpanPage.BackColor = System.Drawing.Color.Gray
        Me.pgA00ExitDigitSpanPage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pgA00ExitDigitSpanPage.Controls.Add(Me.lblVersionInfo)
        Me.pgA00ExitDigitSpanPage.Controls.Add(Me.btnA01ExitDigitSpan)
        Me.pgA00ExitDigitSpanPage.Controls.Add(Me.lblCopyrightNotice)
        Me.pgA00ExitDigitSpanPage.Location = New System.Drawing.Point(4, 25)
        Me.pgA00ExitDigitSpanPage.Name = "pgA00ExitDigitSpanPage"
        Me.pgA00ExitDigitSpanPage.Padding = New System.Windows.Forms.Padding(3)
        Me.pgA00ExitDigitSpanPage.Size = New System.Drawing.Size(840, 524)
        Me.pgA00ExitDigitSpanPage.TabIndex = 0
        Me.pgA00ExitDigitSpanPage.Text = "Exit D I G I T - S P A N"
        '
        'lblVersionInfo
        '
        Me.lblVersionInfo.AutoSize = True
        Me.lblVersionInfo.BackColor = System.Drawing.Color.Gray
        Me.lblVersionInfo.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.lblVersionInfo.Location = New System.Drawing.Point(6, 500)
        Me.lblVersionInfo.Name = "lblVersionInfo"
        Me.lblVersionInfo.Size = New System.Drawing.Size(56, 17)
        Me.lblVersionInfo.TabIndex = 46
        Me.lblVersionInfo.Text = "Version"
        '
        'btnA01ExitDigitSpan
        '
        Me.btnA01ExitDigitSpan.BackColor = System.Drawing.Color.DimGray
        Me.btnA01ExitDigitSpan.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnA01ExitDigitSpan.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnA01ExitDigitSpan.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnA01ExitDigitSpan.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA01ExitDigitSpan.ForeColor = System.Drawing.Color.Gold
        Me.btnA01ExitDigitSpan.Location = New System.Drawing.Point(253, 426)
        Me.btnA01ExitDigitSpan.Name = "btnA01ExitDigitSpan"
        Me.btnA01ExitDigitSpan.Size = New System.Drawing.Size(360, 50)
        Me.btnA01ExitDigitSpan.TabIndex = 1
        Me.btnA01ExitDigitSpan.Text = "[A01] Exit D I G I T - S P A N"
        Me.btnA01ExitDigitSpan.UseVisualStyleBackColor = False
        '
        'lblCopyrightNotice
        '
        Me.lblCopyrightNotice.AutoSize = True
        Me.lblCopyrightNotice.BackColor = System.Drawing.Color.LightBlue
        Me.lblCopyrightNotice.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyrightNotice.ForeColor = System.Drawing.Color.DimGray
        Me.lblCopyrightNotice.Location = New System.Drawing.Point(256, 135)
        Me.lblCopyrightNotice.Name = "lblCopyrightNotice"
        Me.lblCopyrightNotice.Size = New System.Drawing.Size(357, 259)
        Me.lblCopyrightNotice.TabIndex = 0
        Me.lblCopyrightNotice.Text = "D I G I T - S P A N " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Test" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please Login by clicking" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on the Login Tab above" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(c)" & _
            " Copyright 2011" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Alex Sample, PhD"
        Me.lblCopyrightNotice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pgB00LoginPage
        '
        Me.pgB00LoginPage.BackColor = System.Drawing.Color.Gray
        Me.pgB00LoginPage.Controls.Add(Me.lblB00LoginText)
        Me.pgB00LoginPage.Controls.Add(Me.btnB03ClickToLogin)
        Me.pgB00LoginPage.Controls.Add(Me.lblB02Password)
        Me.pgB00LoginPage.Controls.Add(Me.txtB02Password)
        Me.pgB00LoginPage.Controls.Add(Me.lblB01UserName)
        Me.pgB00LoginPage.Controls.Add(Me.txtB01Username)
        Me.pgB00LoginPage.ForeColor = System.Drawing.Color.Gold
        Me.pgB00LoginPage.Location = New System.Drawing.Point(4, 25)
        Me.pgB00LoginPage.Name = "pgB00LoginPage"
        Me.pgB00LoginPage.Padding = New System.Windows.Forms.Padding(3)
        Me.pgB00LoginPage.Size = New System.Drawing.Size(840, 524)
        Me.pgB00LoginPage.TabIndex = 1
        Me.pgB00LoginPage.Text = "Login"
        '
        'lblB00LoginText
        '
        Me.lblB00LoginText.AutoSize = True
        Me.lblB00LoginText.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblB00LoginText.ForeColor = System.Drawing.Color.Gold
        Me.lblB00LoginText.Location = New System.Drawing.Point(256, 30)
        Me.lblB00LoginText.Name = "lblB00LoginText"
        Me.lblB00LoginText.Size = New System.Drawing.Size(378, 72)
        Me.lblB00LoginText.TabIndex = 5
        Me.lblB00LoginText.Text = "[B00] D I G I T - S P A N" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please enter your Username and Pas" & _
            "sword " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to Login to D I G I T - S P A N"
        Me.lblB00LoginText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnB03ClickToLogin
        '
        Me.btnB03ClickToLogin.BackColor = System.Drawing.Color.DimGray
        Me.btnB03ClickToLogin.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnB03ClickToLogin.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnB03ClickToLogin.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnB03ClickToLogin.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnB03ClickToLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB03ClickToLogin.Location = New System.Drawing.Point(340, 334)
        Me.btnB03ClickToLogin.Name = "btnB03ClickToLogin"
        Me.btnB03ClickToLogin.Size = New System.Drawing.Size(215, 95)
        Me.btnB03ClickToLogin.TabIndex = 4
        Me.btnB03ClickToLogin.Text = "[B03] Click to Login"
        Me.btnB03ClickToLogin.UseVisualStyleBackColor = False
        '
        'lblB02Password
        '
        Me.lblB02Password.AutoSize = True
        Me.lblB02Password.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblB02Password.ForeColor = System.Drawing.Color.Gold
        Me.lblB02Password.Location = New System.Drawing.Point(337, 233)
        Me.lblB02Password.Name = "lblB02Password"
        Me.lblB02Password.Size = New System.Drawing.Size(139, 24)
        Me.lblB02Password.TabIndex = 3
        Me.lblB02Password.Text = "[B02] Password"
        '
        'txtB02Password
        '
        Me.txtB02Password.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtB02Password.Location = New System.Drawing.Point(340, 265)
        Me.txtB02Password.Name = "txtB02Password"
        Me.txtB02Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtB02Password.Size = New System.Drawing.Size(216, 29)
        Me.txtB02Password.TabIndex = 2
        '
        'lblB01UserName
        '
        Me.lblB01UserName.AutoSize = True
        Me.lblB01UserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblB01UserName.ForeColor = System.Drawing.Color.Gold
        Me.lblB01UserName.Location = New System.Drawing.Point(338, 144)
        Me.lblB01UserName.Name = "lblB01UserName"
        Me.lblB01UserName.Size = New System.Drawing.Size(152, 24)
        Me.lblB01UserName.TabIndex = 1
        Me.lblB01UserName.Text = "[B01] User Name"
        '
        'txtB01Username
        '
        Me.txtB01Username.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtB01Username.Location = New System.Drawing.Point(341, 176)
        Me.txtB01Username.Name = "txtB01Username"
        Me.txtB01Username.Size = New System.Drawing.Size(216, 29)
        Me.txtB01Username.TabIndex = 0
        '
        'pgC00DemographicsPage
        '
        Me.pgC00DemographicsPage.BackColor = System.Drawing.Color.Snow
        Me.pgC00DemographicsPage.Controls.Add(Me.btnC05CancelRecord)
        Me.pgC00DemographicsPage.Controls.Add(Me.lblDataAutoSaved)
        Me.pgC00DemographicsPage.Controls.Add(Me.btnC04BrowseForFiles)
        Me.pgC00DemographicsPage.Controls.Add(Me.btnC03SaveCurrentRecord)
        Me.pgC00DemographicsPage.Controls.Add(Me.btnC02LoadSavedRecord)
        Me.pgC00DemographicsPage.Controls.Add(Me.btnC01CreateNewRecord)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF06)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF05)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF07)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF09)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF12)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF04)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF08)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF10)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF11)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF13)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF14)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF15)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF03)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF16)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF17)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF18)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF19)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF20)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF02)
        Me.pgC00DemographicsPage.Controls.Add(Me.cboDBF01)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF17)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF18)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF19)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF14)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF16)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF20)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF12)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF13)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF15)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF06)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF07)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF08)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF09)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF05)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF10)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF11)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF02)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF03)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF04)
        Me.pgC00DemographicsPage.Controls.Add(Me.txtDBF01)
        Me.pgC00DemographicsPage.Location = New System.Drawing.Point(4, 25)
        Me.pgC00DemographicsPage.Name = "pgC00DemographicsPage"
        Me.pgC00DemographicsPage.Size = New System.Drawing.Size(840, 524)
        Me.pgC00DemographicsPage.TabIndex = 2
        Me.pgC00DemographicsPage.Text = "Demographs"
        '
        'btnC05CancelRecord
        '
        Me.btnC05CancelRecord.BackColor = System.Drawing.Color.Silver
        Me.btnC05CancelRecord.Location = New System.Drawing.Point(772, 59)
        Me.btnC05CancelRecord.Name = "btnC05CancelRecord"
        Me.btnC05CancelRecord.Size = New System.Drawing.Size(60, 46)
        Me.btnC05CancelRecord.TabIndex = 45
        Me.btnC05CancelRecord.Text = "Cancel Clear"
        Me.btnC05CancelRecord.UseVisualStyleBackColor = False
        '
        'lblDataAutoSaved
        '
        Me.lblDataAutoSaved.AutoSize = True
        Me.lblDataAutoSaved.BackColor = System.Drawing.Color.PaleGreen
        Me.lblDataAutoSaved.ForeColor = System.Drawing.Color.DarkGreen
        Me.lblDataAutoSaved.Location = New System.Drawing.Point(601, 126)
        Me.lblDataAutoSaved.Name = "lblDataAutoSaved"
        Me.lblDataAutoSaved.Size = New System.Drawing.Size(109, 17)
        Me.lblDataAutoSaved.TabIndex = 44
        Me.lblDataAutoSaved.Text = "Data Autosaved"
        Me.lblDataAutoSaved.Visible = False
        '
        'btnC04BrowseForFiles
        '
        Me.btnC04BrowseForFiles.BackColor = System.Drawing.Color.Lavender
        Me.btnC04BrowseForFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC04BrowseForFiles.Location = New System.Drawing.Point(739, 192)
        Me.btnC04BrowseForFiles.Name = "btnC04BrowseForFiles"
        Me.btnC04BrowseForFiles.Size = New System.Drawing.Size(98, 46)
        Me.btnC04BrowseForFiles.TabIndex = 43
        Me.btnC04BrowseForFiles.Text = "[C04] Browse For File Location"
        Me.btnC04BrowseForFiles.UseVisualStyleBackColor = False
        '
        'btnC03SaveCurrentRecord
        '
        Me.btnC03SaveCurrentRecord.BackColor = System.Drawing.Color.LimeGreen
        Me.btnC03SaveCurrentRecord.Location = New System.Drawing.Point(630, 59)
        Me.btnC03SaveCurrentRecord.Name = "btnC03SaveCurrentRecord"
        Me.btnC03SaveCurrentRecord.Size = New System.Drawing.Size(136, 44)
        Me.btnC03SaveCurrentRecord.TabIndex = 42
        Me.btnC03SaveCurrentRecord.Text = "Save Curent Record"
        Me.btnC03SaveCurrentRecord.UseVisualStyleBackColor = False
        '
        'btnC02LoadSavedRecord
        '
        Me.btnC02LoadSavedRecord.BackColor = System.Drawing.Color.PaleGreen
        Me.btnC02LoadSavedRecord.Location = New System.Drawing.Point(734, 7)
        Me.btnC02LoadSavedRecord.Name = "btnC02LoadSavedRecord"
        Me.btnC02LoadSavedRecord.Size = New System.Drawing.Size(98, 46)
        Me.btnC02LoadSavedRecord.TabIndex = 41
        Me.btnC02LoadSavedRecord.Text = "[C02] Load Saved Record"
        Me.btnC02LoadSavedRecord.UseVisualStyleBackColor = False
        '
        'btnC01CreateNewRecord
        '
        Me.btnC01CreateNewRecord.BackColor = System.Drawing.Color.GreenYellow
        Me.btnC01CreateNewRecord.Location = New System.Drawing.Point(630, 7)
        Me.btnC01CreateNewRecord.Name = "btnC01CreateNewRecord"
        Me.btnC01CreateNewRecord.Size = New System.Drawing.Size(98, 46)
        Me.btnC01CreateNewRecord.TabIndex = 40
        Me.btnC01CreateNewRecord.Text = "[C01] Create New Record"
        Me.btnC01CreateNewRecord.UseVisualStyleBackColor = False
        '
        'cboDBF06
        '
        Me.cboDBF06.FormattingEnabled = True
        Me.cboDBF06.Location = New System.Drawing.Point(150, 144)
        Me.cboDBF06.Name = "cboDBF06"
        Me.cboDBF06.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF06.TabIndex = 39
        '
        'cboDBF05
        '
        Me.cboDBF05.FormattingEnabled = True
        Me.cboDBF05.Location = New System.Drawing.Point(150, 121)
        Me.cboDBF05.Name = "cboDBF05"
        Me.cboDBF05.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF05.TabIndex = 38
        '
        'cboDBF07
        '
        Me.cboDBF07.FormattingEnabled = True
        Me.cboDBF07.Location = New System.Drawing.Point(150, 168)
        Me.cboDBF07.Name = "cboDBF07"
        Me.cboDBF07.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF07.TabIndex = 37
        '
        'cboDBF09
        '
        Me.cboDBF09.FormattingEnabled = True
        Me.cboDBF09.Location = New System.Drawing.Point(150, 218)
        Me.cboDBF09.Name = "cboDBF09"
        Me.cboDBF09.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF09.TabIndex = 36
        '
        'cboDBF12
        '
        Me.cboDBF12.FormattingEnabled = True
        Me.cboDBF12.Location = New System.Drawing.Point(262, 52)
        Me.cboDBF12.Name = "cboDBF12"
        Me.cboDBF12.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF12.TabIndex = 35
        '
        'cboDBF04
        '
        Me.cboDBF04.FormattingEnabled = True
        Me.cboDBF04.Location = New System.Drawing.Point(150, 98)
        Me.cboDBF04.Name = "cboDBF04"
        Me.cboDBF04.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF04.TabIndex = 34
        '
        'cboDBF08
        '
        Me.cboDBF08.FormattingEnabled = True
        Me.cboDBF08.Location = New System.Drawing.Point(150, 192)
        Me.cboDBF08.Name = "cboDBF08"
        Me.cboDBF08.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF08.TabIndex = 33
        '
        'cboDBF10
        '
        Me.cboDBF10.FormattingEnabled = True
        Me.cboDBF10.Location = New System.Drawing.Point(150, 245)
        Me.cboDBF10.Name = "cboDBF10"
        Me.cboDBF10.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF10.TabIndex = 32
        '
        'cboDBF11
        '
        Me.cboDBF11.FormattingEnabled = True
        Me.cboDBF11.Location = New System.Drawing.Point(262, 26)
        Me.cboDBF11.Name = "cboDBF11"
        Me.cboDBF11.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF11.TabIndex = 31
        '
        'cboDBF13
        '
        Me.cboDBF13.FormattingEnabled = True
        Me.cboDBF13.Location = New System.Drawing.Point(262, 79)
        Me.cboDBF13.Name = "cboDBF13"
        Me.cboDBF13.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF13.TabIndex = 30
        '
        'cboDBF14
        '
        Me.cboDBF14.FormattingEnabled = True
        Me.cboDBF14.Location = New System.Drawing.Point(262, 110)
        Me.cboDBF14.Name = "cboDBF14"
        Me.cboDBF14.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF14.TabIndex = 29
        '
        'cboDBF15
        '
        Me.cboDBF15.FormattingEnabled = True
        Me.cboDBF15.Location = New System.Drawing.Point(262, 137)
        Me.cboDBF15.Name = "cboDBF15"
        Me.cboDBF15.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF15.TabIndex = 28
        '
        'cboDBF03
        '
        Me.cboDBF03.FormattingEnabled = True
        Me.cboDBF03.Location = New System.Drawing.Point(150, 74)
        Me.cboDBF03.Name = "cboDBF03"
        Me.cboDBF03.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF03.TabIndex = 27
        '
        'cboDBF16
        '
        Me.cboDBF16.FormattingEnabled = True
        Me.cboDBF16.Location = New System.Drawing.Point(262, 164)
        Me.cboDBF16.Name = "cboDBF16"
        Me.cboDBF16.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF16.TabIndex = 26
        '
        'cboDBF17
        '
        Me.cboDBF17.FormattingEnabled = True
        Me.cboDBF17.Location = New System.Drawing.Point(262, 194)
        Me.cboDBF17.Name = "cboDBF17"
        Me.cboDBF17.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF17.TabIndex = 25
        '
        'cboDBF18
        '
        Me.cboDBF18.FormattingEnabled = True
        Me.cboDBF18.Location = New System.Drawing.Point(262, 221)
        Me.cboDBF18.Name = "cboDBF18"
        Me.cboDBF18.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF18.TabIndex = 24
        '
        'cboDBF19
        '
        Me.cboDBF19.FormattingEnabled = True
        Me.cboDBF19.Location = New System.Drawing.Point(262, 248)
        Me.cboDBF19.Name = "cboDBF19"
        Me.cboDBF19.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF19.TabIndex = 23
        '
        'cboDBF20
        '
        Me.cboDBF20.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboDBF20.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDBF20.FormattingEnabled = True
        Me.cboDBF20.Location = New System.Drawing.Point(262, 275)
        Me.cboDBF20.Name = "cboDBF20"
        Me.cboDBF20.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF20.TabIndex = 22
        '
        'cboDBF02
        '
        Me.cboDBF02.FormattingEnabled = True
        Me.cboDBF02.Location = New System.Drawing.Point(150, 50)
        Me.cboDBF02.Name = "cboDBF02"
        Me.cboDBF02.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF02.TabIndex = 21
        '
        'cboDBF01
        '
        Me.cboDBF01.BackColor = System.Drawing.Color.Beige
        Me.cboDBF01.FormattingEnabled = True
        Me.cboDBF01.Location = New System.Drawing.Point(150, 27)
        Me.cboDBF01.Name = "cboDBF01"
        Me.cboDBF01.Size = New System.Drawing.Size(106, 24)
        Me.cboDBF01.TabIndex = 20
        '
        'txtDBF17
        '
        Me.txtDBF17.Location = New System.Drawing.Point(483, 363)
        Me.txtDBF17.Multiline = True
        Me.txtDBF17.Name = "txtDBF17"
        Me.txtDBF17.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF17.TabIndex = 19
        '
        'txtDBF18
        '
        Me.txtDBF18.Location = New System.Drawing.Point(483, 394)
        Me.txtDBF18.Multiline = True
        Me.txtDBF18.Name = "txtDBF18"
        Me.txtDBF18.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF18.TabIndex = 18
        '
        'txtDBF19
        '
        Me.txtDBF19.Location = New System.Drawing.Point(483, 419)
        Me.txtDBF19.Multiline = True
        Me.txtDBF19.Name = "txtDBF19"
        Me.txtDBF19.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF19.TabIndex = 17
        '
        'txtDBF14
        '
        Me.txtDBF14.Location = New System.Drawing.Point(483, 280)
        Me.txtDBF14.Multiline = True
        Me.txtDBF14.Name = "txtDBF14"
        Me.txtDBF14.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF14.TabIndex = 16
        '
        'txtDBF16
        '
        Me.txtDBF16.Location = New System.Drawing.Point(483, 337)
        Me.txtDBF16.Multiline = True
        Me.txtDBF16.Name = "txtDBF16"
        Me.txtDBF16.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF16.TabIndex = 15
        '
        'txtDBF20
        '
        Me.txtDBF20.Location = New System.Drawing.Point(483, 449)
        Me.txtDBF20.Multiline = True
        Me.txtDBF20.Name = "txtDBF20"
        Me.txtDBF20.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF20.TabIndex = 14
        '
        'txtDBF12
        '
        Me.txtDBF12.Location = New System.Drawing.Point(483, 228)
        Me.txtDBF12.Multiline = True
        Me.txtDBF12.Name = "txtDBF12"
        Me.txtDBF12.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF12.TabIndex = 13
        '
        'txtDBF13
        '
        Me.txtDBF13.Location = New System.Drawing.Point(483, 254)
        Me.txtDBF13.Multiline = True
        Me.txtDBF13.Name = "txtDBF13"
        Me.txtDBF13.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF13.TabIndex = 12
        '
        'txtDBF15
        '
        Me.txtDBF15.Location = New System.Drawing.Point(483, 311)
        Me.txtDBF15.Multiline = True
        Me.txtDBF15.Name = "txtDBF15"
        Me.txtDBF15.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF15.TabIndex = 11
        '
        'txtDBF06
        '
        Me.txtDBF06.Location = New System.Drawing.Point(375, 344)
        Me.txtDBF06.Multiline = True
        Me.txtDBF06.Name = "txtDBF06"
        Me.txtDBF06.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF06.TabIndex = 10
        '
        'txtDBF07
        '
        Me.txtDBF07.Location = New System.Drawing.Point(375, 370)
        Me.txtDBF07.Multiline = True
        Me.txtDBF07.Name = "txtDBF07"
        Me.txtDBF07.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF07.TabIndex = 9
        '
        'txtDBF08
        '
        Me.txtDBF08.Location = New System.Drawing.Point(375, 396)
        Me.txtDBF08.Multiline = True
        Me.txtDBF08.Name = "txtDBF08"
        Me.txtDBF08.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF08.TabIndex = 8
        '
        'txtDBF09
        '
        Me.txtDBF09.Location = New System.Drawing.Point(375, 422)
        Me.txtDBF09.Multiline = True
        Me.txtDBF09.Name = "txtDBF09"
        Me.txtDBF09.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF09.TabIndex = 7
        '
        'txtDBF05
        '
        Me.txtDBF05.Location = New System.Drawing.Point(375, 321)
        Me.txtDBF05.Multiline = True
        Me.txtDBF05.Name = "txtDBF05"
        Me.txtDBF05.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF05.TabIndex = 6
        '
        'txtDBF10
        '
        Me.txtDBF10.Location = New System.Drawing.Point(375, 451)
        Me.txtDBF10.Multiline = True
        Me.txtDBF10.Name = "txtDBF10"
        Me.txtDBF10.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF10.TabIndex = 5
        '
        'txtDBF11
        '
        Me.txtDBF11.Location = New System.Drawing.Point(375, 477)
        Me.txtDBF11.Multiline = True
        Me.txtDBF11.Name = "txtDBF11"
        Me.txtDBF11.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF11.TabIndex = 4
        '
        'txtDBF02
        '
        Me.txtDBF02.Location = New System.Drawing.Point(375, 254)
        Me.txtDBF02.Multiline = True
        Me.txtDBF02.Name = "txtDBF02"
        Me.txtDBF02.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF02.TabIndex = 3
        '
        'txtDBF03
        '
        Me.txtDBF03.Location = New System.Drawing.Point(375, 279)
        Me.txtDBF03.Multiline = True
        Me.txtDBF03.Name = "txtDBF03"
        Me.txtDBF03.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF03.TabIndex = 2
        '
        'txtDBF04
        '
        Me.txtDBF04.Location = New System.Drawing.Point(375, 298)
        Me.txtDBF04.Multiline = True
        Me.txtDBF04.Name = "txtDBF04"
        Me.txtDBF04.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF04.TabIndex = 1
        '
        'txtDBF01
        '
        Me.txtDBF01.Location = New System.Drawing.Point(375, 228)
        Me.txtDBF01.Multiline = True
        Me.txtDBF01.Name = "txtDBF01"
        Me.txtDBF01.Size = New System.Drawing.Size(102, 20)
        Me.txtDBF01.TabIndex = 0
        '
        'pgD00DigitSpanTest
        '
        Me.pgD00DigitSpanTest.BackColor = System.Drawing.Color.LightGray
        Me.pgD00DigitSpanTest.Controls.Add(Me.btnD01StartTestV2)
        Me.pgD00DigitSpanTest.Controls.Add(Me.lblD20SingleDigit)
        Me.pgD00DigitSpanTest.Controls.Add(Me.txtD01InstructionsPanel)
        Me.pgD00DigitSpanTest.Controls.Add(Me.gbD05Keyboard)
        Me.pgD00DigitSpanTest.Location = New System.Drawing.Point(4, 25)
        Me.pgD00DigitSpanTest.Name = "pgD00DigitSpanTest"
        Me.pgD00DigitSpanTest.Size = New System.Drawing.Size(840, 524)
        Me.pgD00DigitSpanTest.TabIndex = 3
        Me.pgD00DigitSpanTest.Text = "Digit Span Test"
        '
        'btnD01StartTestV2
        '
        Me.btnD01StartTestV2.BackColor = System.Drawing.Color.LightGreen
        Me.btnD01StartTestV2.Location = New System.Drawing.Point(60, 156)
        Me.btnD01StartTestV2.Name = "btnD01StartTestV2"
        Me.btnD01StartTestV2.Size = New System.Drawing.Size(168, 50)
        Me.btnD01StartTestV2.TabIndex = 5
        Me.btnD01StartTestV2.Text = "[D01]"
        Me.btnD01StartTestV2.UseVisualStyleBackColor = False
        '
        'lblD20SingleDigit
        '
        Me.lblD20SingleDigit.AutoSize = True
        Me.lblD20SingleDigit.BackColor = System.Drawing.Color.LightSlateGray
        Me.lblD20SingleDigit.Font = New System.Drawing.Font("Microsoft Sans Serif", 72.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD20SingleDigit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblD20SingleDigit.Location = New System.Drawing.Point(614, 98)
        Me.lblD20SingleDigit.Name = "lblD20SingleDigit"
        Me.lblD20SingleDigit.Size = New System.Drawing.Size(98, 108)
        Me.lblD20SingleDigit.TabIndex = 3
        Me.lblD20SingleDigit.Text = "1"
        '
        'txtD01InstructionsPanel
        '
        Me.txtD01InstructionsPanel.BackColor = System.Drawing.Color.Khaki
        Me.txtD01InstructionsPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD01InstructionsPanel.Location = New System.Drawing.Point(238, 23)
        Me.txtD01InstructionsPanel.Multiline = True
        Me.txtD01InstructionsPanel.Name = "txtD01InstructionsPanel"
        Me.txtD01InstructionsPanel.Size = New System.Drawing.Size(343, 68)
        Me.txtD01InstructionsPanel.TabIndex = 2
        Me.txtD01InstructionsPanel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gbD05Keyboard
        '
        Me.gbD05Keyboard.BackColor = System.Drawing.Color.PowderBlue
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_BackSpace)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_Next)
        Me.gbD05Keyboard.Controls.Add(Me.lblD05DisplayArea)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_Help)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_Clear)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_0)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_8)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_9)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_7)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_6)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_5)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_4)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_3)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_2)
        Me.gbD05Keyboard.Controls.Add(Me.btnD05_1)
        Me.gbD05Keyboard.Location = New System.Drawing.Point(3, 251)
        Me.gbD05Keyboard.Name = "gbD05Keyboard"
        Me.gbD05Keyboard.Size = New System.Drawing.Size(834, 249)
        Me.gbD05Keyboard.TabIndex = 0
        Me.gbD05Keyboard.TabStop = False
        Me.gbD05Keyboard.Text = "[D10] Please Enter The Number Here"
        '
        'btnD05_BackSpace
        '
        Me.btnD05_BackSpace.BackColor = System.Drawing.Color.DarkCyan
        Me.btnD05_BackSpace.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_BackSpace.Location = New System.Drawing.Point(423, 46)
        Me.btnD05_BackSpace.Name = "btnD05_BackSpace"
        Me.btnD05_BackSpace.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_BackSpace.TabIndex = 18
        Me.btnD05_BackSpace.Text = "<BkSp"
        Me.btnD05_BackSpace.UseVisualStyleBackColor = False
        '
        'btnD05_Next
        '
        Me.btnD05_Next.BackColor = System.Drawing.Color.DarkCyan
        Me.btnD05_Next.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_Next.Location = New System.Drawing.Point(372, 94)
        Me.btnD05_Next.Name = "btnD05_Next"
        Me.btnD05_Next.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_Next.TabIndex = 13
        Me.btnD05_Next.Text = "Next"
        Me.btnD05_Next.UseVisualStyleBackColor = False
        '
        'lblD05DisplayArea
        '
        Me.lblD05DisplayArea.AutoSize = True
        Me.lblD05DisplayArea.BackColor = System.Drawing.Color.Khaki
        Me.lblD05DisplayArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD05DisplayArea.Location = New System.Drawing.Point(51, 30)
        Me.lblD05DisplayArea.Name = "lblD05DisplayArea"
        Me.lblD05DisplayArea.Size = New System.Drawing.Size(95, 31)
        Me.lblD05DisplayArea.TabIndex = 12
        Me.lblD05DisplayArea.Text = "Label1"
        '
        'btnD05_Help
        '
        Me.btnD05_Help.BackColor = System.Drawing.Color.DarkCyan
        Me.btnD05_Help.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_Help.Location = New System.Drawing.Point(737, 57)
        Me.btnD05_Help.Name = "btnD05_Help"
        Me.btnD05_Help.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_Help.TabIndex = 11
        Me.btnD05_Help.Text = "Help"
        Me.btnD05_Help.UseVisualStyleBackColor = False
        '
        'btnD05_Clear
        '
        Me.btnD05_Clear.BackColor = System.Drawing.Color.DarkCyan
        Me.btnD05_Clear.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_Clear.Location = New System.Drawing.Point(543, 30)
        Me.btnD05_Clear.Name = "btnD05_Clear"
        Me.btnD05_Clear.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_Clear.TabIndex = 10
        Me.btnD05_Clear.Text = "Clear"
        Me.btnD05_Clear.UseVisualStyleBackColor = False
        '
        'btnD05_0
        '
        Me.btnD05_0.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_0.Location = New System.Drawing.Point(736, 83)
        Me.btnD05_0.Name = "btnD05_0"
        Me.btnD05_0.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_0.TabIndex = 9
        Me.btnD05_0.Text = "1"
        Me.btnD05_0.UseVisualStyleBackColor = False
        '
        'btnD05_8
        '
        Me.btnD05_8.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_8.Location = New System.Drawing.Point(736, 177)
        Me.btnD05_8.Name = "btnD05_8"
        Me.btnD05_8.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_8.TabIndex = 7
        Me.btnD05_8.Text = "1"
        Me.btnD05_8.UseVisualStyleBackColor = False
        '
        'btnD05_9
        '
        Me.btnD05_9.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_9.Location = New System.Drawing.Point(618, 177)
        Me.btnD05_9.Name = "btnD05_9"
        Me.btnD05_9.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_9.TabIndex = 8
        Me.btnD05_9.Text = "1"
        Me.btnD05_9.UseVisualStyleBackColor = False
        '
        'btnD05_7
        '
        Me.btnD05_7.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_7.Location = New System.Drawing.Point(739, 136)
        Me.btnD05_7.Name = "btnD05_7"
        Me.btnD05_7.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_7.TabIndex = 6
        Me.btnD05_7.Text = "1"
        Me.btnD05_7.UseVisualStyleBackColor = False
        '
        'btnD05_6
        '
        Me.btnD05_6.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_6.Location = New System.Drawing.Point(639, 113)
        Me.btnD05_6.Name = "btnD05_6"
        Me.btnD05_6.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_6.TabIndex = 5
        Me.btnD05_6.Text = "1"
        Me.btnD05_6.UseVisualStyleBackColor = False
        '
        'btnD05_5
        '
        Me.btnD05_5.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_5.Location = New System.Drawing.Point(640, 46)
        Me.btnD05_5.Name = "btnD05_5"
        Me.btnD05_5.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_5.TabIndex = 4
        Me.btnD05_5.Text = "1"
        Me.btnD05_5.UseVisualStyleBackColor = False
        '
        'btnD05_4
        '
        Me.btnD05_4.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_4.Location = New System.Drawing.Point(505, 182)
        Me.btnD05_4.Name = "btnD05_4"
        Me.btnD05_4.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_4.TabIndex = 3
        Me.btnD05_4.Text = "1"
        Me.btnD05_4.UseVisualStyleBackColor = False
        '
        'btnD05_3
        '
        Me.btnD05_3.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_3.Location = New System.Drawing.Point(308, 188)
        Me.btnD05_3.Name = "btnD05_3"
        Me.btnD05_3.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_3.TabIndex = 2
        Me.btnD05_3.Text = "1"
        Me.btnD05_3.UseVisualStyleBackColor = False
        '
        'btnD05_2
        '
        Me.btnD05_2.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_2.Location = New System.Drawing.Point(365, 136)
        Me.btnD05_2.Name = "btnD05_2"
        Me.btnD05_2.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_2.TabIndex = 1
        Me.btnD05_2.Text = "1"
        Me.btnD05_2.UseVisualStyleBackColor = False
        '
        'btnD05_1
        '
        Me.btnD05_1.BackColor = System.Drawing.Color.SteelBlue
        Me.btnD05_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD05_1.Location = New System.Drawing.Point(521, 125)
        Me.btnD05_1.Name = "btnD05_1"
        Me.btnD05_1.Size = New System.Drawing.Size(91, 61)
        Me.btnD05_1.TabIndex = 0
        Me.btnD05_1.Text = "1"
        Me.btnD05_1.UseVisualStyleBackColor = False
        '
        'pgE00Reports
        '
        Me.pgE00Reports.BackColor = System.Drawing.Color.PaleTurquoise
        Me.pgE00Reports.Controls.Add(Me.btnE50ConvertDSTToDAT)
        Me.pgE00Reports.Controls.Add(Me.txtE01CurrentOptionsList)
        Me.pgE00Reports.Location = New System.Drawing.Point(4, 25)
        Me.pgE00Reports.Name = "pgE00Reports"
        Me.pgE00Reports.Padding = New System.Windows.Forms.Padding(3)
        Me.pgE00Reports.Size = New System.Drawing.Size(840, 524)
        Me.pgE00Reports.TabIndex = 4
        Me.pgE00Reports.Text = "Reports / Options"
        '
        'btnE50ConvertDSTToDAT
        '
        Me.btnE50ConvertDSTToDAT.BackColor = System.Drawing.Color.LimeGreen
        Me.btnE50ConvertDSTToDAT.Location = New System.Drawing.Point(471, 464)
        Me.btnE50ConvertDSTToDAT.Name = "btnE50ConvertDSTToDAT"
        Me.btnE50ConvertDSTToDAT.Size = New System.Drawing.Size(351, 44)
        Me.btnE50ConvertDSTToDAT.TabIndex = 43
        Me.btnE50ConvertDSTToDAT.Text = "[E50] Convert DST Files To a DAT File"
        Me.btnE50ConvertDSTToDAT.UseVisualStyleBackColor = False
        '
        'txtE01CurrentOptionsList
        '
        Me.txtE01CurrentOptionsList.BackColor = System.Drawing.Color.DodgerBlue
        Me.txtE01CurrentOptionsList.ForeColor = System.Drawing.Color.Navy
        Me.txtE01CurrentOptionsList.Location = New System.Drawing.Point(46, 22)
        Me.txtE01CurrentOptionsList.Multiline = True
        Me.txtE01CurrentOptionsList.Name = "txtE01CurrentOptionsList"
        Me.txtE01CurrentOptionsList.Size = New System.Drawing.Size(728, 340)
        Me.txtE01CurrentOptionsList.TabIndex = 0
        Me.txtE01CurrentOptionsList.Text = "Current Options"
        '
        'dlgC04BrowseForLocation
        '
        Me.dlgC04BrowseForLocation.CheckFileExists = False
        Me.dlgC04BrowseForLocation.DefaultExt = "DST"
        Me.dlgC04BrowseForLocation.Title = "[C04DG]"
        '
        'dlgC02BrowseForFile
        '
        Me.dlgC02BrowseForFile.DefaultExt = "DST"
        Me.dlgC02BrowseForFile.FileName = "OpenFileDialog1"
        Me.dlgC02BrowseForFile.Title = "[C02] Browse For File To Load"
        '
        'DigitSpan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(872, 577)
        Me.Controls.Add(Me.TabCtlDigitSpanTest)
        Me.Name = "DigitSpan"
        Me.Text = spvcCopyright1a
        Me.TabCtlDigitSpanTest.ResumeLayout(False)
        Me.pgA00ExitDigitSpanPage.ResumeLayout(False)
        Me.pgA00ExitDigitSpanPage.PerformLayout()
        Me.pgB00LoginPage.ResumeLayout(False)
        Me.pgB00LoginPage.PerformLayout()
        Me.pgC00DemographicsPage.ResumeLayout(False)
        Me.pgC00DemographicsPage.PerformLayout()
        Me.pgD00DigitSpanTest.ResumeLayout(False)
        Me.pgD00DigitSpanTest.PerformLayout()
        Me.gbD05Keyboard.ResumeLayout(False)
        Me.gbD05Keyboard.PerformLayout()
        Me.pgE00Reports.ResumeLayout(False)
        Me.pgE00Reports.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
