' Provides a Windows Forms settings screen that keeps SAPbobsCOM connection details and a list of
' companies under a LocalMachine registry key. On load, Main_Load fills the combo boxes, reads the
' registry into the controls and the companies grid, then lists the server's databases. The grid
' is the shared state: btnAddCompany_Click appends a row after a test connection, Button3_Click
' removes rows, and btnSave_Click rewrites the registry from the controls and the grid. The save
' then connects to each company in turn to add user tables, fields and objects and to seed a
' currencies table. CompaniesList links the company combo's text to database names between
' Handle_Get_Companies_In_Server and cmbCompanies_SelectedIndexChanged.
Option Strict On
Imports SAPbobsCOM
Imports Microsoft.Win32
Imports System.Globalization

Public Class Main
  ''' <summary>
  ''' Pairs a stored value with its display text; combo boxes bind to it through DisplayMember
  ''' "Description" and ValueMember "Value", so their SelectedValue returns Value.
  ''' </summary>
  Class ValueDescriptionPair 
    Private m_Value As Object
    Private m_Description As String

    Public ReadOnly Property Value As Object
      Get
        Return m_Value
      End Get
    End Property

    Public ReadOnly Property Description As String
      Get
        Return m_Description
      End Get
    End Property

    Public Sub New(NewValue As Object, NewDescription As String)
      m_Value = NewValue
      m_Description = NewDescription
    End Sub

    ''' <summary>
    ''' Returning the description lets the pair display properly even where a control ignores
    ''' DisplayMember.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return m_Description
    End Function
  End Class

  ''' <summary>
  ''' Holds a string value with its display text; ToString returns the text, so list controls show
  ''' it.
  ''' </summary>
  Class ListItem
    Private Value_, Text_ As String

    Public Sub New(Value As String, Text As String)
      Value_ = Value
      Text_ = Text
    End Sub

    Public ReadOnly Property Text() As String
      Get
        Return Text_
      End Get
    End Property

    Public ReadOnly Property Value() As String
      Get
        Return Value_
      End Get
    End Property

    Public Overrides Function ToString() As String
      Return Text_
    End Function
  End Class

  ''' <summary>
  ''' Maps each company combo entry, "Description (DBName)", to the database name; it is rebuilt on
  ''' every server listing and read when a company is picked.
  ''' </summary>
  Private CompaniesList As Collections.Hashtable
  Public Languages As Collections.Hashtable

  Private Sub ExitToolStripMenuItem_Click(byVal sender As System.Object, byVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
    Close()
  End Sub

  Private Sub AboutToolStripMenuItem_Click(byVal sender As System.Object, byVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
    About.ShowDialog()
  End Sub

  ''' <summary>
  ''' Reveals the add-company group and hides the button that opened it.
  ''' </summary>
  Private Sub Button2_Click(byVal sender As Object, byVal e As System.EventArgs) Handles Button2.Click
    Try
      grpAddCompany.Show()
      Button2.Hide()
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  Private Sub cmbCompanies_SelectedIndexChanged(byVal sender As System.Object, byVal e As System.EventArgs) _
      Handles cmbCompanies.SelectedIndexChanged
    ' The combo items are exactly the CompaniesList keys, so the lookup yields the database name;
    ' picking "Sales (DB1)" puts "DB1" in txtDBName.
    txtDBName.Text = CompaniesList.Item(cmbCompanies.SelectedItem.ToString).ToString
  End Sub

  ''' <summary>
  ''' Test-connects to the company described in the form and, only if that works, appends it to the
  ''' grid with its currency; nothing reaches the registry until btnSave_Click.
  ''' </summary>
  Private Sub btnAddCompany_Click(byVal sender As System.Object, byVal e As System.EventArgs) _
      Handles btnAddCompany.Click
    Dim oCompany As SAPbobsCOM.Company
    Dim sCompanyCurrency As String = Nothing
    Dim sLocalCurrency As String

    Dim nResult As Integer
    Dim sDescription, sMsg As String

    Dim oldCursor As System.Windows.Forms.Cursor = Cursor
    Try
      Cursor = Cursors.WaitCursor
      btnAddCompany.Text = My.Resources.sBtnPleaseWait
      btnAddCompany.Enabled = False

      '1. Try to connect to the company, and figure out the currency
      oCompany = new SAPbobsCOM.Company
      oCompany.Server = txtServerName.Text
      ' In trusted mode only UseTrusted is set and the database login fields are left unset.
      If useTrusted.Checked = True Then
        oCompany.UseTrusted = True
      Else
        oCompany.DbUserName = txtLoginName.Text
        oCompany.DbPassword = txtLoginPassword.Text
      End If
      oCompany.CompanyDB = txtDBName.Text
      oCompany.UserName = txtCompanyLoginName.Text
      oCompany.Password = txtCompanyLoginPassword.Text
      oCompany.DbServerType = DirectCast(cmbServerType.SelectedValue, SAPbobsCOM.BoDataServerTypes)

      ' Connect returns 0 on success; any other result is replaced by the last error code, and the
      ' thrown message carries code and description to the Catch, so no row is added.
      nResult = ocompany.Connect()
      If nResult <> 0 Then
        nResult = ocompany.GetLastErrorCode()
        sDescription = ocompany.GetLastErrorDescription()
        sMsg = String.Format(My.Resources.exCannotConnectToCompany, cmbCompanies.Text, nResult & ": " & sDescription)
        Throw New Exception(sMsg)
      End If

      '2. Testing the local currency from the company
      sLocalCurrency = oCompany.GetCompanyService.GetAdminInfo().LocalCurrency.trim.ToUpper()
      Select Case sLocalCurrency
        case "$", "USD"
          sCompanyCurrency = "USD"
        case "€", "EUR"
          sCompanyCurrency = "EUR"
        case "₪", "NIS", "ILS"
          sCompanyCurrency = "ILS"
      End Select

       ' The connection serves only the test and the currency lookup, so it is closed before the
       ' grid is touched.
       oCompany.Disconnect()

      '3. add it to the companies datagridview, so the user can see it
      grdCompanies.Rows.Add(1)
      grdCompanies.Item(0, grdCompanies.RowCount - 1).Value = cmbCompanies.Text
      grdCompanies.Item(1, grdCompanies.RowCount - 1).Value = txtDBName.Text
      grdCompanies.Item(2, grdCompanies.RowCount - 1).Value = txtCompanyLoginName.Text
      grdCompanies.Item(3, grdCompanies.RowCount - 1).Value = sCompanyCurrency
      grdCompanies.Item(4, grdCompanies.RowCount - 1).Value = txtCompanyLoginPassword.Text

    Catch ex As Exception
      MsgBox(ex.Message)
    Finally
      ' Runs on success and failure alike, so the button and cursor never stay in the busy state.
      btnAddCompany.Text = My.Resources.sBtnAddCompany
      btnAddCompany.Enabled = True
      Cursor = oldCursor
    End Try
  End Sub

  Private Sub btnExit_Click(byVal sender As System.Object, byVal e As System.EventArgs) Handles btnExit.Click
    Close()
  End Sub

  ''' <summary>
  ''' Removes the selected rows from the grid only; the registry keeps those companies until a save
  ''' rewrites the Companies key.
  ''' </summary>
  Private Sub Button3_Click(byVal sender As System.Object, byVal e As System.EventArgs) Handles Button3.Click
    Dim DGVR As DataGridViewRow
    Try
      If grdCompanies.SelectedRows Is Nothing Then
        Throw New Exception("Please selected row(s) to delete")
      Else
        For Each DGVR In grdCompanies.SelectedRows
          grdCompanies.Rows.Remove(DGVR)
        Next
      End If
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Lists the server's companies; on success it reports the count and shows the companies tab, on
  ''' any failure it hides the tab.
  ''' </summary>
  Private Sub Button1_Click(byVal sender As System.Object, byVal e As System.EventArgs) Handles Button1.Click
    Dim oldCursor As System.Windows.Forms.Cursor = Cursor
    ' The original caption is kept because the button shows the please-wait text while the listing
    ' runs.
    Dim sBtnText As String = Button1.Text

    Try
      Cursor = Cursors.WaitCursor
      Button1.Text = My.Resources.sBtnPleaseWait
      Button1.Enabled = False

      Handle_Get_Companies_In_Server
      MsgBox(String.Format("There are {0} companies in the selected server", cmbCompanies.Items.Count))
      tabCompanies.Show
    Catch ex As Exception
      tabCompanies.Hide
      MsgBox(ex.Message)
    Finally
      Cursor = oldCursor
      Button1.Text = sBtnText
      Button1.Enabled = True
    End Try
  End Sub

  Private Sub Handle_Initialization
    ' load languages combobox
    Dim list As New ArrayList()
    list.Add(New ValueDescriptionPair("he-IL", "Hebrew"))
    list.Add(New ValueDescriptionPair("en-US", "English"))
    cmbLanguage.DisplayMember = "Description"
    cmbLanguage.ValueMember = "Value"
    cmbLanguage.DataSource = list
    ' Clearing the automatic first-item selection leaves the language unchosen until settings
    ' load; btnSave_Click rejects index -1.
    cmbLanguage.SelectedIndex = -1

    ' load SQL Server Types
    Dim listTypes As New ArrayList()
    ' Each enum member becomes a pair whose Value is its integer, so SelectedValue can be set
    ' from, and saved as, the integer kept under SQLServerType.
    For Each serverType As Integer In [Enum].GetValues(GetType(SAPbobsCOM.BoDataServerTypes))
      listTypes.Add(New ValueDescriptionPair(serverType, CType(serverType, SAPbobsCOM.BoDataServerTypes).ToString()))
    Next
    cmbServerType.DisplayMember = "Description"
    cmbServerType.ValueMember = "Value"
    cmbServerType.DataSource = listTypes
    cmbServerType.SelectedIndex = -1

    ' Called directly so the rounding controls' visibility matches the checkbox before the user
    ' changes anything.
    chkRounding_CheckedChanged(Nothing, Nothing)
  End Sub

  ''' <summary>
  ''' Loads the registry settings into the controls and the saved companies into the grid; it throws
  ''' when required settings or companies are absent.
  ''' </summary>
  Private Sub Handle_Reading_Settings
    Dim CompanyName, UserName, Passw, LocalCurr, CurrSubKey As String
    Dim CurrRecord As RegistryKey
    Dim CurrArray As String()
    Dim RegKey_Companies As RegistryKey


    Dim regKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick", False)
    ' Defaults are applied before any check, so the form still shows them when a missing key or
    ' value makes this method throw.
    txtRunTime.Text = "01:00"
      cmbNoRateAction.SelectedIndex = 0
      cmbLanguage.SelectedValue = "en-US"
      cmbILSRateSource.SelectedIndex = 0
      cmbRateExistsAction.SelectedIndex = 1
      txtDecimalDigits.Text = "2"
      cmbUpDown.SelectedIndex = 1
    ' The key and all five SQL values are required; any missing one throws exSettingNotFound,
    ' which Main_Load shows, and the server listing is then skipped.
    If regKey Is Nothing Then
      Throw New Exception(My.Resources.exSettingNotFound)
    End If
    If regKey.GetValue("SQLServerType") Is Nothing Then
      Throw New Exception(My.Resources.exSettingNotFound)
    End If
    If regKey.GetValue("SQLServer") Is Nothing Then
      Throw New Exception(My.Resources.exSettingNotFound)
    End If
    If regKey.GetValue("SQLUserName") Is Nothing Then
      Throw New Exception(My.Resources.exSettingNotFound)
    End If
    If regKey.GetValue("SQLPassword") Is Nothing Then
      Throw New Exception(My.Resources.exSettingNotFound)
    End If
    If regKey.GetValue("SQLUseTrusted") Is Nothing Then
      Throw New Exception(My.Resources.exSettingNotFound)
    End If


    txtServerName.Text = regKey.GetValue("SQLServer").ToString
    txtLoginName.Text = regKey.GetValue("SQLUserName").ToString
    txtLoginPassword.Text = unprotect(regKey.GetValue("SQLPassword"))
    useTrusted.Checked = (regKey.GetValue("SQLUseTrusted").ToString = "1")
    ' CInt matches the Integer values held by the server-type pairs, so the selection finds its
    ' entry.
    cmbServerType.SelectedValue = CInt(regKey.GetValue("SQLServerType"))

    ' The remaining values are optional and each keeps its default when absent; the index values
    ' select combo entries by position, so NoRateAction 0 picks the first entry.
    If regKey.GetValue("RunTime") IsNot Nothing Then
      txtRunTime.Text = regKey.GetValue("RunTime").ToString
    End If
    If regKey.GetValue("NoRateAction") IsNot Nothing Then
      cmbNoRateAction.SelectedIndex = CInt(regKey.GetValue("NoRateAction"))
    End If
    If regKey.GetValue("Language") IsNot Nothing Then
      cmbLanguage.SelectedValue = regKey.GetValue("Language").ToString
    End If
    If regKey.GetValue("ILSRateSource") IsNot Nothing Then
      cmbILSRateSource.SelectedIndex = CInt(regKey.GetValue("ILSRateSource"))
    End If
    If regKey.GetValue("roundExists") IsNot Nothing Then
      chkRounding.Checked = CInt(regKey.GetValue("roundExists")) = 1
    End If
    If regKey.GetValue("roundType") IsNot Nothing Then
      cmbUpDown.SelectedIndex = CInt(regKey.GetValue("roundType"))
    End If
    If regKey.GetValue("roundDigits") IsNot Nothing Then
      txtDecimalDigits.Text = regKey.GetValue("roundDigits").ToString
    End If
    If regKey.GetValue("RateExistsAction") IsNot Nothing Then
      cmbRateExistsAction.SelectedIndex = CInt(regKey.GetValue("RateExistsAction"))
    End If
    regKey.Close()

    ' Reading Companies
    RegKey_Companies = Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick\Companies", False)
    If RegKey_Companies Is Nothing Then
      Throw New Exception(My.Resources.exNoCompaniesDefined)
    End If
    CurrArray = RegKey_Companies.GetSubKeyNames
    For Each CurrSubKey In CurrArray
      CurrRecord = RegKey_Companies.OpenSubKey(CurrSubKey, False)

      ' A subkey lacking any of these four values throws exCorruptSettings and stops loading; rows
      ' already added stay in the grid.
      If CurrRecord.GetValue("UserName") Is Nothing Then Throw New Exception(My.Resources.exCorruptSettings)
      If CurrRecord.GetValue("Password") Is Nothing Then Throw New Exception(My.Resources.exCorruptSettings)
      If CurrRecord.GetValue("LocalCurr") Is Nothing Then Throw New Exception(My.Resources.exCorruptSettings)
      If CurrRecord.GetValue("Name") Is Nothing Then Throw New Exception(My.Resources.exCorruptSettings)

      CompanyName = CurrRecord.GetValue("Name").ToString
      UserName = CurrRecord.GetValue("UserName").ToString
      ' Passwords pass through unprotect here, matching protect in btnSave_Click.
      Passw = unprotect(CurrRecord.GetValue("Password"))
      LocalCurr = CurrRecord.GetValue("LocalCurr").ToString

      CurrRecord.Close()
                                    
      grdCompanies.Rows.Add(1)
      grdCompanies.Item(0, grdCompanies.RowCount - 1).Value = CompanyName
      grdCompanies.Item(1, grdCompanies.RowCount - 1).Value = CurrSubKey
      grdCompanies.Item(2, grdCompanies.RowCount - 1).Value = UserName
      grdCompanies.Item(3, grdCompanies.RowCount - 1).Value = LocalCurr
      grdCompanies.Item(4, grdCompanies.RowCount - 1).Value = Passw
    Next
    RegKey_Companies.Close()

    ' Called explicitly because assigning Checked its current value raises no CheckedChanged, yet
    ' the login fields must still match it.
    useTrusted_updateControls()
  End Sub

  ''' <summary>
  ''' Fills CompaniesList and the company combo from the databases on the server described in the
  ''' form. It has no Catch, so errors reach the caller: Button1_Click hides the tab, Main_Load
  ''' shows a message.
  ''' </summary>
  Private Sub Handle_Get_Companies_In_Server
    Dim oRecordset As SAPbobsCOM.Recordset = Nothing
    Dim oCompany As SAPbobsCOM.Company
    Dim sKey, sDesc As string

    Try
      oCompany = new SAPbobsCOM.Company
      oCompany.Server = txtServerName.Text
      ' Details come from the controls, not the registry, so unsaved edits are used for the
      ' listing.
      oCompany.DbServerType = CType(cmbServerType.SelectedValue, SAPbobsCOM.BoDataServerTypes)
      If useTrusted.Checked = True Then
        oCompany.UseTrusted = True
      Else
        oCompany.DbUserName = txtLoginName.Text
        oCompany.DbPassword = txtLoginPassword.Text
      End If

      ' CompaniesList is replaced only after GetCompanyList returns, so a failed call leaves the
      ' previous list in place.
      oRecordset = oCompany.GetCompanyList
      CompaniesList = New Collections.HashTable
      While Not oRecordset.EoF
        sKey = oRecordset.Fields.Item(0).Value.ToString
        sDesc = oRecordset.Fields.Item(1).Value.ToString
        ' Field 0 becomes the value and field 1 the description. The key includes the database
        ' name in parentheses, so two databases sharing a description still get distinct entries.
        CompaniesList.Add(sDesc & " (" & sKey & ")", sKey)
        oRecordset.MoveNext
      End While

      cmbCompanies.Items.Clear()

      ' Hashtable enumeration does not keep the recordset's order, so the combo may list companies
      ' in any order.
      For Each sKey In CompaniesList.Keys
        cmbCompanies.Items.Add(sKey)
      Next

    Finally
      ' The recordset is released whether or not the listing succeeded. The SAPbobsCOM stand-in's
      ' recordset is no COM object, so there is nothing to release.
      If Not oRecordset Is Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(oRecordset) Then
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oRecordset)
        oRecordset = Nothing
        GC.Collect()
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Order matters: initialization binds the combo data sources before settings select values in
  ''' them, and the listing uses the server name, type and login just read. Any exception skips the
  ''' steps after it.
  ''' </summary>
  Private Sub Main_Load(byVal sender As System.Object, byVal e As System.EventArgs) Handles Me.Load
    Try
      Handle_Initialization
      Handle_Reading_Settings()
      Handle_Get_Companies_In_Server
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Writes all settings and the grid's companies to the registry, then prepares each company's
  ''' database and advances the progress bar.
  ''' </summary>
  Private Sub btnSave_Click(byVal sender As System.Object, byVal e As System.EventArgs) Handles btnSave.Click
    Dim oRecordset As SAPbobsCOM.Recordset = Nothing
    Dim oldCursor As System.Windows.Forms.Cursor = Cursor
    Dim sLanguage As String = Nothing
    Dim OurReg As Microsoft.Win32.RegistryKey = Nothing, NewReg As Microsoft.Win32.RegistryKey
    Dim sHour As String
    Dim CultureInfo As CultureInfo

    '1. Save all settings
    Try
      ' A local alias is refused before anything is written.
      If serverNameIsLocal Then Throw New Exception("Please input the server's real name")

      Cursor = Cursors.WaitCursor
      btnSave.Text = My.Resources.sBtnPleaseWait
      btnSave.Enabled = False

      'validation
      if cmbNoRateAction.SelectedIndex = - 1 then Throw New Exception(My.Resources.exNoNoRateActionSelected)
      ' Only the first two characters are checked: "01:00" gives "01" and passes. Text shorter
      ' than two characters makes Substring throw, which the Catch shows like any other error.
      sHour = txtRunTime.Text.Substring(0, 2)
      If Not IsNumeric(shour) Then Throw New Exception(My.Resources.exInvalidRunTime)
      if cmbLanguage.SelectedIndex = - 1 then Throw New Exception(My.Resources.exNoLanguageSelected)

      ' The selected culture decides which localized "user_objects" resource string goes to the
      ' three loadFromXml calls.
      CultureInfo = CultureInfo.GetCultureInfo(cmbLanguage.SelectedValue.ToString)
      sLanguage = My.Resources.ResourceManager.GetString("user_objects", CultureInfo)

      OurReg = Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick", True)
      ' On a first save the key does not exist yet, so it is created with write access to the
      ' whole subtree.
      If OurReg Is Nothing Then OurReg = Registry.LocalMachine.CreateSubKey("Software\brameVik\rateClick", RegistryKeyPermissionCheck.ReadWriteSubTree)
      OurReg.SetValue("RunTime", txtRunTime.Text)
      OurReg.SetValue("NoRateAction", cmbNoRateAction.SelectedIndex)
        OurReg.SetValue("RateExistsAction", cmbRateExistsAction.SelectedIndex)

        OurReg.SetValue("SQLServer", txtServerName.Text)
        OurReg.SetValue("SQLUserName", txtLoginName.Text)
        OurReg.SetValue("SQLPassword", protect(txtLoginPassword.Text))
        ' Stored as "1" or "0", the form Handle_Reading_Settings compares against.
        OurReg.SetValue("SQLUseTrusted", IIf(useTrusted.Checked, "1", "0"))
        OurReg.SetValue("SQLServerType", CInt(cmbServerType.SelectedValue))
        OurReg.SetValue("Language", CStr(cmbLanguage.SelectedValue))
        OurReg.SetValue("ILSRateSource", CStr(cmbILSRateSource.SelectedIndex))
        OurReg.SetValue("roundExists", IIf(chkRounding.Checked, "1", "0"))
        OurReg.SetValue("roundType", cmbUpDown.SelectedIndex)
        OurReg.SetValue("roundDigits", txtDecimalDigits.Text)
      ' The whole Companies key is removed before rewriting, so companies deleted from the grid
      ' also leave the registry and the grid becomes the complete list.
      NewReg = OurReg.OpenSubKey("Companies\")
      If Not NewReg Is Nothing Then
        NewReg.Close()
        OurReg.DeleteSubKeyTree("Companies\")
      End If

      ' Four steps per row: tables, fields, objects and the currency seeding. Three rows give a
      ' Maximum of 12, reached after the last row.
      ProgressBar.Maximum = grdCompanies.RowCount * 4
      ProgressBar.Visible = true
      ProgressBar.Value = 0
      ' Writing companies
        Dim sCompanyDBName As String
        For i as Integer = 0 To grdCompanies.RowCount - 1 
            sCompanyDBName = grdCompanies(1, i).Value.ToString
            ' The subkey is named by the database name, so two rows with the same database share
            ' one subkey and the later row's values remain.
            NewReg = OurReg.CreateSubKey("Companies\" & sCompanyDBName )
            NewReg.SetValue("Name", grdCompanies(0, i).Value.ToString)
            NewReg.SetValue("UserName", grdCompanies(2, i).Value.ToString)
            NewReg.SetValue("Password", protect(grdCompanies(4, i).Value.ToString))
            NewReg.SetValue("LocalCurr", grdCompanies(3, i).Value.ToString)
            NewReg.Close()

            'create tables, fields and objects
            IXLAREN.B1.B1.Company_Connect(txtServerName.Text, useTrusted.Checked, txtLoginName.Text, txtLoginPassword.Text, grdCompanies(1, i).Value.ToString, grdCompanies(2, i).Value.ToString, grdCompanies(4, i).Value.ToString, txtLoginPassword.Text, Nothing, CType(cmbServerType.SelectedValue, SAPbobsCOM.BoDataServerTypes))

            Dim Tables = IXLAREN.B1.B1.userTables_loadFromXml(sLanguage, Nothing)
            IXLAREN.B1.B1.userTables_Add(Tables)
            ProgressBar.Value += 1

            Dim Fields = IXLAREN.B1.B1.userFields_loadFromXml(sLanguage, Nothing)
            IXLAREN.B1.B1.userFields_Add(Fields)
            ProgressBar.Value += 1

            Dim Objects = IXLAREN.B1.B1.userObjects_loadFromXml(sLanguage, Nothing)
            IXLAREN.B1.B1.userObjects_Add(Objects, True)
            ProgressBar.Value += 1

            '//// Filling in default values for columns
            oRecordset = CType(IXLAREN.B1.B1.com.GetBusinessObject(SAPbobsCOM.BoObjectTypes.BoRecordset), SAPbobsCOM.Recordset)
            oRecordset.DoQuery("Select count(*) From [@IXLAREN_RATE_CURRENCIES]")
            If CInt(oRecordset.Fields.Item(0).Value) = 0 Then
              Dim sSQL As String
              ' Inserts every currency except the company's main one from OADM. DocEntry is the
              ' 1-based rank by name among those currencies: with "Dollar", "Euro" and "Pound",
              ' Euro gets 2. U_ISOCode maps known symbols and codes, e.g. N'€' to EUR; anything
              ' else gets Null.
              sSQL = "Insert into [@IXLAREN_RATE_CURRENCIES] (DocEntry, Code, Name, U_ISOCode) " & _
                     "Select ( Select Count(*) From OCRN           S0 " & _
                     "Left Join OADM S1 on S0.CurrCode = S1.MainCurncy " & _
                     "Where S1.MainCurncy is Null and S0.CurrName <= T0.CurrName ), " & _
                     "T0.CurrCode, " & _
                     "T0.CurrName, " & _
                     "Case Upper(T0.CurrCode) " & _
                     "When N'$'  then 'USD' " & _
                     "When 'USD' then 'USD' " & _
                     "When N'£'  then 'GBP' " & _
                     "When 'GBP' then 'GBP' " & _
                     "When N'€'  then 'EUR' " & _
                     "When 'EUR' then 'EUR' " & _
                     "When 'YEN' then 'JPY' " & _
                     "When 'JPY' then 'JPY' " & _
                     "When 'CHF' then 'CHF' " & _
                     "Else Null " & _
                     "End " & _
                     "From OCRN           T0 " & _
                     "Left Join OADM T1 on T0.CurrCode = T1.MainCurncy " & _
                     "Where T1.MainCurncy is Null " & _
                     "Order by T0.CurrName "
              oRecordset.DoQuery(sSQL)
            End If
            ' Disconnects before the next row, so each company is handled over its own connection.
            IXLAREN.B1.B1.Company_Disconnect()

            ' The row's recordset is released before the next row assigns a new one.
            If Not oRecordset Is Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(oRecordset) Then
              System.Runtime.InteropServices.Marshal.ReleaseComObject(oRecordset)
              oRecordset = Nothing
              GC.Collect()
            End If

            ProgressBar.Value += 1
        Next

      MsgBox(My.Resources.sSettingsSaved, MsgBoxStyle.Information)
    Catch ex As Exception
      MsgBox(ex.Message)
    Finally
      ' A failure partway must not leave the company connected nor its recordset held.
      If Not oRecordset Is Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(oRecordset) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oRecordset)
      IXLAREN.B1.B1.Company_Disconnect()
      If OurReg IsNot Nothing Then OurReg.Close()
      btnSave.Text = My.Resources.sBtnSaveSettings
      btnSave.Enabled = True
      Cursor = oldCursor
      ProgressBar.Visible = False
    End Try
  End Sub

  ''' <summary>
  ''' This runs on every edit and also when saved settings fill the box.
  ''' </summary>
  Private Sub txtServerName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServerName.TextChanged
    ' Only a warning here; btnSave_Click is where a local alias is refused.
    If serverNameIsLocal() Then
      MsgBox("Please input the server's real name")
    End If
  End Sub

  ''' <summary>
  ''' Lowercases before an exact match, so "LocalHost" matches but " localhost" with a leading space
  ''' does not.
  ''' </summary>
  Function serverNameIsLocal() As Boolean
    Select Case txtServerName.Text.ToLower()
      Case "localhost", "(local)", "127.0.0.1"
        Return True
      Case Else
        Return False
    End Select
  End Function

  Private Sub useTrusted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles useTrusted.CheckedChanged
    useTrusted_updateControls()
  End Sub

  ''' <summary>
  ''' Trusted mode hides the login labels and boxes, since neither connection routine reads them
  ''' when UseTrusted is checked.
  ''' </summary>
  Private Sub useTrusted_updateControls()
    Label2.Visible = Not (useTrusted.Checked)
    Label1.Visible = Not (useTrusted.Checked)
    txtLoginName.Visible = Not (useTrusted.Checked)
    txtLoginPassword.Visible = Not (useTrusted.Checked)
  End Sub

  Private Sub chkRounding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRounding.CheckedChanged
    cmbUpDown.Visible = chkRounding.Checked
    txtDecimalDigits.Visible = chkRounding.Checked
    lblDecimalDigits.Visible = chkRounding.Checked

    ' Turning rounding on with an empty digits box fills in 2.
    If chkRounding.Checked AndAlso txtDecimalDigits.Text.Trim = "" Then txtDecimalDigits.Text = "2"
  End Sub

  ''' <summary>
  ''' Runs a rate update for all companies at once, logging to a temporary text file the user may
  ''' open afterwards.
  ''' </summary>
  Private Sub btnUpdateRatesNow_Click(byVal sender As Object, byVal e As System.EventArgs) handles btnUpdateRatesNow.Click
    Dim myUpdater As rateClick.ratesUpdater = new rateClick.ratesUpdater
    Dim sBtnText As string

    sBtnText = btnUpdateRatesNow.Text

    btnUpdateRatesNow.Text = My.Resources.sBtnPleaseWait
    btnUpdateRatesNow.Enabled = false
    Try
      ' Configuration is loaded before the log and failure options are set, so those two settings
      ' take effect for this run.
      myUpdater.loadConfigurations

      ' GetTempFileName creates an empty .tmp file; renaming it to .txt keeps the unique name
      ' while letting Process.Start open the log with the text-file handler.
      Dim tmp As String = System.IO.Path.GetTempFileName()
      dim newName As string = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(tmp), System.IO.Path.GetFileNameWithoutExtension(tmp) & ".txt" )
      System.IO.File.Move(tmp, newName)
      myUpdater.logFileName = newName

      ' Set before the run, so the update uses them while it processes the companies.
      myUpdater.exceptionHandling = rateClick.ratesUpdater.exceptionHandlingActions.ignorFailures
      myUpdater.logOption = rateClick.ratesUpdater.logOptions.toFile
      myUpdater.updateAllRatesInAllCompanies

      If MsgBox("All Done. Show Log File?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then System.Diagnostics.Process.Start(newName)
    Catch ex As Exception
      MsgBox(ex.Message)
    Finally
      btnUpdateRatesNow.Text = sBtnText
      btnUpdateRatesNow.Enabled = True
    End Try
  End Sub
End Class
