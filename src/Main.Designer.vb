<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
    Me.TabControl = New System.Windows.Forms.TabControl
    Me.TabPage1 = New System.Windows.Forms.TabPage
    Me.useTrusted = New System.Windows.Forms.CheckBox
    Me.cmbServerType = New System.Windows.Forms.ComboBox
    Me.Label14 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.Button1 = New System.Windows.Forms.Button
    Me.txtServerName = New System.Windows.Forms.TextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.txtLoginPassword = New System.Windows.Forms.TextBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.txtLoginName = New System.Windows.Forms.TextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.tabCompanies = New System.Windows.Forms.TabPage
    Me.btnUpdateRatesNow = New System.Windows.Forms.Button
    Me.Button3 = New System.Windows.Forms.Button
    Me.Button2 = New System.Windows.Forms.Button
    Me.Label6 = New System.Windows.Forms.Label
    Me.grdCompanies = New System.Windows.Forms.DataGridView
    Me.CompanyName_ = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.CompanyDBName = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.UserName = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Currency = New System.Windows.Forms.DataGridViewComboBoxColumn
    Me.Pasword = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.grpAddCompany = New System.Windows.Forms.GroupBox
    Me.cmbCompanies = New System.Windows.Forms.ComboBox
    Me.txtDBName = New System.Windows.Forms.TextBox
    Me.btnAddCompany = New System.Windows.Forms.Button
    Me.Label5 = New System.Windows.Forms.Label
    Me.txtCompanyLoginPassword = New System.Windows.Forms.TextBox
    Me.Label7 = New System.Windows.Forms.Label
    Me.txtCompanyLoginName = New System.Windows.Forms.TextBox
    Me.Label8 = New System.Windows.Forms.Label
    Me.TabPage3 = New System.Windows.Forms.TabPage
    Me.txtDecimalDigits = New System.Windows.Forms.TextBox
    Me.lblDecimalDigits = New System.Windows.Forms.Label
    Me.cmbUpDown = New System.Windows.Forms.ComboBox
    Me.chkRounding = New System.Windows.Forms.CheckBox
    Me.cmbILSRateSource = New System.Windows.Forms.ComboBox
    Me.Label9 = New System.Windows.Forms.Label
    Me.cmbRateExistsAction = New System.Windows.Forms.ComboBox
    Me.Label13 = New System.Windows.Forms.Label
    Me.cmbLanguage = New System.Windows.Forms.ComboBox
    Me.Label12 = New System.Windows.Forms.Label
    Me.cmbNoRateAction = New System.Windows.Forms.ComboBox
    Me.Label11 = New System.Windows.Forms.Label
    Me.txtRunTime = New System.Windows.Forms.MaskedTextBox
    Me.Label10 = New System.Windows.Forms.Label
    Me.btnSave = New System.Windows.Forms.Button
    Me.btnExit = New System.Windows.Forms.Button
    Me.ProgressBar = New System.Windows.Forms.ProgressBar
    Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
    Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.TabControl.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    Me.tabCompanies.SuspendLayout()
    CType(Me.grdCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpAddCompany.SuspendLayout()
    Me.TabPage3.SuspendLayout()
    Me.MenuStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'TabControl
    '
    Me.TabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TabControl.Controls.Add(Me.TabPage1)
    Me.TabControl.Controls.Add(Me.tabCompanies)
    Me.TabControl.Controls.Add(Me.TabPage3)
    Me.TabControl.HotTrack = True
    Me.TabControl.Location = New System.Drawing.Point(0, 30)
    Me.TabControl.Multiline = True
    Me.TabControl.Name = "TabControl"
    Me.TabControl.SelectedIndex = 0
    Me.TabControl.Size = New System.Drawing.Size(575, 397)
    Me.TabControl.TabIndex = 1
    '
    'TabPage1
    '
    Me.TabPage1.Controls.Add(Me.useTrusted)
    Me.TabPage1.Controls.Add(Me.cmbServerType)
    Me.TabPage1.Controls.Add(Me.Label14)
    Me.TabPage1.Controls.Add(Me.Label4)
    Me.TabPage1.Controls.Add(Me.Button1)
    Me.TabPage1.Controls.Add(Me.txtServerName)
    Me.TabPage1.Controls.Add(Me.Label1)
    Me.TabPage1.Controls.Add(Me.txtLoginPassword)
    Me.TabPage1.Controls.Add(Me.Label2)
    Me.TabPage1.Controls.Add(Me.txtLoginName)
    Me.TabPage1.Controls.Add(Me.Label3)
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(567, 395)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "SQL Server"
    Me.TabPage1.UseVisualStyleBackColor = True
    '
    'useTrusted
    '
    Me.useTrusted.AutoSize = True
    Me.useTrusted.Location = New System.Drawing.Point(262, 48)
    Me.useTrusted.Name = "useTrusted"
    Me.useTrusted.Size = New System.Drawing.Size(136, 17)
    Me.useTrusted.TabIndex = 55
    Me.useTrusted.Text = "Use trusted connection"
    Me.useTrusted.UseVisualStyleBackColor = True
    '
    'cmbServerType
    '
    Me.cmbServerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbServerType.FormattingEnabled = True
    Me.cmbServerType.Items.AddRange(New Object() {"MS SQL Server 2000", "MS SQL Server 2005"})
    Me.cmbServerType.Location = New System.Drawing.Point(114, 72)
    Me.cmbServerType.Name = "cmbServerType"
    Me.cmbServerType.Size = New System.Drawing.Size(128, 21)
    Me.cmbServerType.TabIndex = 35
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Location = New System.Drawing.Point(23, 78)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(61, 13)
    Me.Label14.TabIndex = 54
    Me.Label14.Text = "Server type"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(23, 20)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(440, 13)
    Me.Label4.TabIndex = 52
    Me.Label4.Text = "Before setting up SAP Business One companies, please define your SQL server conne" & _
        "ction:"
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(114, 143)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(128, 23)
    Me.Button1.TabIndex = 40
    Me.Button1.Text = "Connect to server"
    '
    'txtServerName
    '
    Me.txtServerName.Location = New System.Drawing.Point(114, 48)
    Me.txtServerName.Name = "txtServerName"
    Me.txtServerName.Size = New System.Drawing.Size(128, 20)
    Me.txtServerName.TabIndex = 10
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(259, 101)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(86, 13)
    Me.Label1.TabIndex = 49
    Me.Label1.Text = "Server password"
    '
    'txtLoginPassword
    '
    Me.txtLoginPassword.Location = New System.Drawing.Point(350, 94)
    Me.txtLoginPassword.Name = "txtLoginPassword"
    Me.txtLoginPassword.Size = New System.Drawing.Size(128, 20)
    Me.txtLoginPassword.TabIndex = 30
    Me.txtLoginPassword.UseSystemPasswordChar = True
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(259, 75)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(63, 13)
    Me.Label2.TabIndex = 47
    Me.Label2.Text = "Server login"
    '
    'txtLoginName
    '
    Me.txtLoginName.AcceptsTab = True
    Me.txtLoginName.Location = New System.Drawing.Point(350, 68)
    Me.txtLoginName.Name = "txtLoginName"
    Me.txtLoginName.Size = New System.Drawing.Size(128, 20)
    Me.txtLoginName.TabIndex = 20
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(23, 55)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(67, 13)
    Me.Label3.TabIndex = 45
    Me.Label3.Text = "Server name"
    '
    'tabCompanies
    '
    Me.tabCompanies.Controls.Add(Me.btnUpdateRatesNow)
    Me.tabCompanies.Controls.Add(Me.Button3)
    Me.tabCompanies.Controls.Add(Me.Button2)
    Me.tabCompanies.Controls.Add(Me.Label6)
    Me.tabCompanies.Controls.Add(Me.grdCompanies)
    Me.tabCompanies.Controls.Add(Me.grpAddCompany)
    Me.tabCompanies.Location = New System.Drawing.Point(4, 22)
    Me.tabCompanies.Name = "tabCompanies"
    Me.tabCompanies.Padding = New System.Windows.Forms.Padding(3)
    Me.tabCompanies.Size = New System.Drawing.Size(567, 395)
    Me.tabCompanies.TabIndex = 1
    Me.tabCompanies.Text = "Companies"
    Me.tabCompanies.UseVisualStyleBackColor = True
    '
    'btnUpdateRatesNow
    '
    Me.btnUpdateRatesNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnUpdateRatesNow.Location = New System.Drawing.Point(411, 364)
    Me.btnUpdateRatesNow.Name = "btnUpdateRatesNow"
    Me.btnUpdateRatesNow.Size = New System.Drawing.Size(127, 23)
    Me.btnUpdateRatesNow.TabIndex = 52
    Me.btnUpdateRatesNow.Text = "Update Rates Now"
    '
    'Button3
    '
    Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button3.Location = New System.Drawing.Point(411, 198)
    Me.Button3.Name = "Button3"
    Me.Button3.Size = New System.Drawing.Size(127, 23)
    Me.Button3.TabIndex = 6
    Me.Button3.Text = "Remove company"
    '
    'Button2
    '
    Me.Button2.Location = New System.Drawing.Point(27, 198)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(127, 23)
    Me.Button2.TabIndex = 5
    Me.Button2.Text = "Add more companies"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
    Me.Label6.Location = New System.Drawing.Point(24, 19)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(227, 13)
    Me.Label6.TabIndex = 51
    Me.Label6.Text = "List of companies with automatic rates updates"
    '
    'grdCompanies
    '
    Me.grdCompanies.AllowUserToAddRows = False
    Me.grdCompanies.AllowUserToDeleteRows = False
    Me.grdCompanies.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdCompanies.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.grdCompanies.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CompanyName_, Me.CompanyDBName, Me.UserName, Me.Currency, Me.Pasword})
    Me.grdCompanies.Cursor = System.Windows.Forms.Cursors.Default
    Me.grdCompanies.Location = New System.Drawing.Point(27, 35)
    Me.grdCompanies.Name = "grdCompanies"
    Me.grdCompanies.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
    Me.grdCompanies.RowHeadersVisible = False
    Me.grdCompanies.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.grdCompanies.Size = New System.Drawing.Size(511, 148)
    Me.grdCompanies.TabIndex = 50
    '
    'CompanyName_
    '
    Me.CompanyName_.HeaderText = "Company"
    Me.CompanyName_.Name = "CompanyName_"
    Me.CompanyName_.ReadOnly = True
    Me.CompanyName_.Width = 168
    '
    'CompanyDBName
    '
    Me.CompanyDBName.HeaderText = "Database"
    Me.CompanyDBName.Name = "CompanyDBName"
    Me.CompanyDBName.ReadOnly = True
    '
    'UserName
    '
    Me.UserName.HeaderText = "UserName"
    Me.UserName.Name = "UserName"
    Me.UserName.ReadOnly = True
    '
    'Currency
    '
    Me.Currency.HeaderText = "Base Currency"
    Me.Currency.Items.AddRange(New Object() {"USD", "EUR", "ILS"})
    Me.Currency.Name = "Currency"
    Me.Currency.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Currency.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
    '
    'Pasword
    '
    Me.Pasword.HeaderText = "Pasword"
    Me.Pasword.Name = "Pasword"
    Me.Pasword.ReadOnly = True
    Me.Pasword.Visible = False
    '
    'grpAddCompany
    '
    Me.grpAddCompany.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpAddCompany.Controls.Add(Me.cmbCompanies)
    Me.grpAddCompany.Controls.Add(Me.txtDBName)
    Me.grpAddCompany.Controls.Add(Me.btnAddCompany)
    Me.grpAddCompany.Controls.Add(Me.Label5)
    Me.grpAddCompany.Controls.Add(Me.txtCompanyLoginPassword)
    Me.grpAddCompany.Controls.Add(Me.Label7)
    Me.grpAddCompany.Controls.Add(Me.txtCompanyLoginName)
    Me.grpAddCompany.Controls.Add(Me.Label8)
    Me.grpAddCompany.Location = New System.Drawing.Point(27, 232)
    Me.grpAddCompany.Name = "grpAddCompany"
    Me.grpAddCompany.Size = New System.Drawing.Size(511, 126)
    Me.grpAddCompany.TabIndex = 49
    Me.grpAddCompany.TabStop = False
    Me.grpAddCompany.Text = "Add a company"
    Me.grpAddCompany.Visible = False
    '
    'cmbCompanies
    '
    Me.cmbCompanies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmbCompanies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbCompanies.FormattingEnabled = True
    Me.cmbCompanies.Location = New System.Drawing.Point(140, 19)
    Me.cmbCompanies.Name = "cmbCompanies"
    Me.cmbCompanies.Size = New System.Drawing.Size(253, 21)
    Me.cmbCompanies.TabIndex = 10
    '
    'txtDBName
    '
    Me.txtDBName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtDBName.Enabled = False
    Me.txtDBName.Location = New System.Drawing.Point(399, 19)
    Me.txtDBName.Name = "txtDBName"
    Me.txtDBName.Size = New System.Drawing.Size(103, 20)
    Me.txtDBName.TabIndex = 41
    '
    'btnAddCompany
    '
    Me.btnAddCompany.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAddCompany.Location = New System.Drawing.Point(376, 93)
    Me.btnAddCompany.Name = "btnAddCompany"
    Me.btnAddCompany.Size = New System.Drawing.Size(127, 23)
    Me.btnAddCompany.TabIndex = 40
    Me.btnAddCompany.Text = ">> Add this company"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(6, 76)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(124, 13)
    Me.Label5.TabIndex = 37
    Me.Label5.Text = "Company login password"
    '
    'txtCompanyLoginPassword
    '
    Me.txtCompanyLoginPassword.Location = New System.Drawing.Point(140, 73)
    Me.txtCompanyLoginPassword.Name = "txtCompanyLoginPassword"
    Me.txtCompanyLoginPassword.Size = New System.Drawing.Size(128, 20)
    Me.txtCompanyLoginPassword.TabIndex = 30
    Me.txtCompanyLoginPassword.UseSystemPasswordChar = True
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(6, 50)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(105, 13)
    Me.Label7.TabIndex = 34
    Me.Label7.Text = "Company login name"
    '
    'txtCompanyLoginName
    '
    Me.txtCompanyLoginName.Location = New System.Drawing.Point(140, 47)
    Me.txtCompanyLoginName.Name = "txtCompanyLoginName"
    Me.txtCompanyLoginName.Size = New System.Drawing.Size(128, 20)
    Me.txtCompanyLoginName.TabIndex = 20
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(6, 28)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(92, 13)
    Me.Label8.TabIndex = 32
    Me.Label8.Text = "Select a company"
    '
    'TabPage3
    '
    Me.TabPage3.Controls.Add(Me.txtDecimalDigits)
    Me.TabPage3.Controls.Add(Me.lblDecimalDigits)
    Me.TabPage3.Controls.Add(Me.cmbUpDown)
    Me.TabPage3.Controls.Add(Me.chkRounding)
    Me.TabPage3.Controls.Add(Me.cmbILSRateSource)
    Me.TabPage3.Controls.Add(Me.Label9)
    Me.TabPage3.Controls.Add(Me.cmbRateExistsAction)
    Me.TabPage3.Controls.Add(Me.Label13)
    Me.TabPage3.Controls.Add(Me.cmbLanguage)
    Me.TabPage3.Controls.Add(Me.Label12)
    Me.TabPage3.Controls.Add(Me.cmbNoRateAction)
    Me.TabPage3.Controls.Add(Me.Label11)
    Me.TabPage3.Controls.Add(Me.txtRunTime)
    Me.TabPage3.Controls.Add(Me.Label10)
    Me.TabPage3.Location = New System.Drawing.Point(4, 22)
    Me.TabPage3.Name = "TabPage3"
    Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage3.Size = New System.Drawing.Size(567, 395)
    Me.TabPage3.TabIndex = 2
    Me.TabPage3.Text = "Preferences"
    Me.TabPage3.UseVisualStyleBackColor = True
    '
    'txtDecimalDigits
    '
    Me.txtDecimalDigits.Location = New System.Drawing.Point(280, 158)
    Me.txtDecimalDigits.Name = "txtDecimalDigits"
    Me.txtDecimalDigits.Size = New System.Drawing.Size(49, 20)
    Me.txtDecimalDigits.TabIndex = 67
    '
    'lblDecimalDigits
    '
    Me.lblDecimalDigits.AutoSize = True
    Me.lblDecimalDigits.Location = New System.Drawing.Point(338, 165)
    Me.lblDecimalDigits.Name = "lblDecimalDigits"
    Me.lblDecimalDigits.Size = New System.Drawing.Size(70, 13)
    Me.lblDecimalDigits.TabIndex = 66
    Me.lblDecimalDigits.Text = "decimal digits"
    '
    'cmbUpDown
    '
    Me.cmbUpDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbUpDown.FormattingEnabled = True
    Me.cmbUpDown.Items.AddRange(New Object() {"Up", "Down", "Mathematically"})
    Me.cmbUpDown.Location = New System.Drawing.Point(183, 158)
    Me.cmbUpDown.Name = "cmbUpDown"
    Me.cmbUpDown.Size = New System.Drawing.Size(85, 21)
    Me.cmbUpDown.TabIndex = 65
    '
    'chkRounding
    '
    Me.chkRounding.AutoSize = True
    Me.chkRounding.Location = New System.Drawing.Point(26, 158)
    Me.chkRounding.Name = "chkRounding"
    Me.chkRounding.Size = New System.Drawing.Size(128, 17)
    Me.chkRounding.TabIndex = 64
    Me.chkRounding.Text = "Round recieved rates"
    Me.chkRounding.UseVisualStyleBackColor = True
    '
    'cmbILSRateSource
    '
    Me.cmbILSRateSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbILSRateSource.FormattingEnabled = True
    Me.cmbILSRateSource.Items.AddRange(New Object() {"Bank of Israel - Official rate (Yatzig)", "Bank Leumi - Trade rate", "Bank Leumi - Cheques Purchase", "Bank Leumi - Cheques Sale", "Bank Leumi - Cash Purchase", "Bank Leumi - Cash Sale", "IMF - International Monetary Fund"})
    Me.cmbILSRateSource.Location = New System.Drawing.Point(183, 129)
    Me.cmbILSRateSource.Name = "cmbILSRateSource"
    Me.cmbILSRateSource.Size = New System.Drawing.Size(174, 21)
    Me.cmbILSRateSource.TabIndex = 63
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(23, 132)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(129, 13)
    Me.Label9.TabIndex = 62
    Me.Label9.Text = "Get rates against ILS from"
    '
    'cmbRateExistsAction
    '
    Me.cmbRateExistsAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbRateExistsAction.FormattingEnabled = True
    Me.cmbRateExistsAction.Items.AddRange(New Object() {"Skip", "Overwrite with new rate"})
    Me.cmbRateExistsAction.Location = New System.Drawing.Point(183, 101)
    Me.cmbRateExistsAction.Name = "cmbRateExistsAction"
    Me.cmbRateExistsAction.Size = New System.Drawing.Size(174, 21)
    Me.cmbRateExistsAction.TabIndex = 61
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Location = New System.Drawing.Point(23, 104)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(123, 13)
    Me.Label13.TabIndex = 60
    Me.Label13.Text = "When rate already exists"
    '
    'cmbLanguage
    '
    Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbLanguage.FormattingEnabled = True
    Me.cmbLanguage.Location = New System.Drawing.Point(183, 75)
    Me.cmbLanguage.Name = "cmbLanguage"
    Me.cmbLanguage.Size = New System.Drawing.Size(174, 21)
    Me.cmbLanguage.TabIndex = 59
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(23, 78)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(131, 13)
    Me.Label12.TabIndex = 58
    Me.Label12.Text = "Interface language in SAP"
    '
    'cmbNoRateAction
    '
    Me.cmbNoRateAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbNoRateAction.FormattingEnabled = True
    Me.cmbNoRateAction.Items.AddRange(New Object() {"Do nothing", "Get rate defined yesterday"})
    Me.cmbNoRateAction.Location = New System.Drawing.Point(183, 46)
    Me.cmbNoRateAction.Name = "cmbNoRateAction"
    Me.cmbNoRateAction.Size = New System.Drawing.Size(174, 21)
    Me.cmbNoRateAction.TabIndex = 57
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(23, 49)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(112, 13)
    Me.Label11.TabIndex = 56
    Me.Label11.Text = "When no rate is found"
    '
    'txtRunTime
    '
    Me.txtRunTime.Location = New System.Drawing.Point(183, 17)
    Me.txtRunTime.Mask = "90:00"
    Me.txtRunTime.Name = "txtRunTime"
    Me.txtRunTime.Size = New System.Drawing.Size(57, 20)
    Me.txtRunTime.TabIndex = 55
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(23, 20)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(154, 13)
    Me.Label10.TabIndex = 53
    Me.Label10.Text = "Time to perform rates update at"
    '
    'btnSave
    '
    Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnSave.Location = New System.Drawing.Point(389, 433)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(90, 25)
    Me.btnSave.TabIndex = 52
    Me.btnSave.Text = "Save Settings"
    '
    'btnExit
    '
    Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnExit.Location = New System.Drawing.Point(485, 433)
    Me.btnExit.Name = "btnExit"
    Me.btnExit.Size = New System.Drawing.Size(90, 25)
    Me.btnExit.TabIndex = 53
    Me.btnExit.Text = "Exit"
    '
    'ProgressBar
    '
    Me.ProgressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.ProgressBar.Location = New System.Drawing.Point(4, 433)
    Me.ProgressBar.Name = "ProgressBar"
    Me.ProgressBar.Size = New System.Drawing.Size(335, 23)
    Me.ProgressBar.TabIndex = 54
    Me.ProgressBar.Visible = False
    '
    'MenuStrip1
    '
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Size = New System.Drawing.Size(576, 24)
    Me.MenuStrip1.TabIndex = 55
    '
    'FileToolStripMenuItem
    '
    Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
    Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
    Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
    Me.FileToolStripMenuItem.Text = "&File"
    '
    'ExitToolStripMenuItem
    '
    Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
    Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
    Me.ExitToolStripMenuItem.Text = "E&xit"
    '
    'HelpToolStripMenuItem
    '
    Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
    Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
    Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
    Me.HelpToolStripMenuItem.Text = "&Help"
    '
    'AboutToolStripMenuItem
    '
    Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
    Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
    Me.AboutToolStripMenuItem.Text = "&About"
    '
    'Main
    '
    Me.AcceptButton = Me.btnSave
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnExit
    Me.ClientSize = New System.Drawing.Size(576, 462)
    Me.Controls.Add(Me.ProgressBar)
    Me.Controls.Add(Me.btnExit)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.TabControl)
    Me.Controls.Add(Me.MenuStrip1)
    Me.MainMenuStrip = Me.MenuStrip1
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(552, 477)
    Me.Name = "Main"
    Me.Text = "rateClick Configuration Tool"
    Me.TabControl.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.TabPage1.PerformLayout()
    Me.tabCompanies.ResumeLayout(False)
    Me.tabCompanies.PerformLayout()
    CType(Me.grdCompanies, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpAddCompany.ResumeLayout(False)
    Me.grpAddCompany.PerformLayout()
    Me.TabPage3.ResumeLayout(False)
    Me.TabPage3.PerformLayout()
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TabControl As System.Windows.Forms.TabControl
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents tabCompanies As System.Windows.Forms.TabPage
  Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
  Friend WithEvents grpAddCompany As System.Windows.Forms.GroupBox
  Friend WithEvents cmbCompanies As System.Windows.Forms.ComboBox
  Friend WithEvents txtDBName As System.Windows.Forms.TextBox
  Friend WithEvents btnAddCompany As System.Windows.Forms.Button
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents txtCompanyLoginPassword As System.Windows.Forms.TextBox
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents txtCompanyLoginName As System.Windows.Forms.TextBox
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents txtServerName As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtLoginPassword As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtLoginName As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents grdCompanies As System.Windows.Forms.DataGridView
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents btnSave As System.Windows.Forms.Button
  Friend WithEvents btnExit As System.Windows.Forms.Button
  Friend WithEvents txtRunTime As System.Windows.Forms.MaskedTextBox
  Friend WithEvents cmbNoRateAction As System.Windows.Forms.ComboBox
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents Button3 As System.Windows.Forms.Button
  Friend WithEvents cmbLanguage As System.Windows.Forms.ComboBox
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents cmbRateExistsAction As System.Windows.Forms.ComboBox
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents cmbServerType As System.Windows.Forms.ComboBox
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents CompanyName_ As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents CompanyDBName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents UserName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Currency As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents Pasword As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents useTrusted As System.Windows.Forms.CheckBox
  Friend WithEvents cmbILSRateSource As System.Windows.Forms.ComboBox
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents txtDecimalDigits As System.Windows.Forms.TextBox
  Friend WithEvents lblDecimalDigits As System.Windows.Forms.Label
  Friend WithEvents cmbUpDown As System.Windows.Forms.ComboBox
  Friend WithEvents chkRounding As System.Windows.Forms.CheckBox
  Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
  Friend WithEvents btnUpdateRatesNow As System.Windows.Forms.Button
  Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
  Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
