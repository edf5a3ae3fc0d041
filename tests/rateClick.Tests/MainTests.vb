Imports System.Windows.Forms
Imports Microsoft.Win32
Imports NUnit.Framework
Imports Res = rateClick.My.Resources.Resources

''' <summary>The configuration window, used as a person would.</summary>
<TestFixture>
Public Class MainTests
  ''' <summary>
  ''' Tests such as StartShowsTheWindowWithDefaults and LocalServerNameIsRefused expect no saved
  ''' settings at the start, so they depend on Reset running before each test.
  ''' </summary>
  <SetUp>
  Public Sub SetUp()
    Reset()
  End Sub

  ''' <summary>Connects to the test server with its login and lists its companies.</summary>
  Private Function Connect(ByVal form As Main, Optional ByVal password As String = LoginPassword) As List(Of String)
    ' Fills in the server login, clicks Button1 and returns the messages that click showed; a
    ' wrong password gives a message mentioning "password".
    form.txtServerName.Text = Server
    form.cmbServerType.SelectedIndex = 1
    form.txtLoginName.Text = Login
    form.txtLoginPassword.Text = password
    Return Answering(Sub() form.Button1.PerformClick())
  End Function

  ''' <summary>
  ''' Clicks Button2 before choosing the company and logging in as manager. The returned list is
  ''' empty when the company is added.
  ''' </summary>
  Private Function AddCompany(ByVal form As Main, ByVal company As String, ByVal password As String) As List(Of String)
    form.Button2.PerformClick()
    form.cmbCompanies.SelectedItem = company
    form.txtCompanyLoginName.Text = "manager"
    form.txtCompanyLoginPassword.Text = password
    Return Answering(Sub() form.btnAddCompany.PerformClick())
  End Function

  <Test>
  Public Sub StartShowsTheWindowWithDefaults()
    Dim messages As List(Of String) = Nothing
    ' With nothing saved, opening reports exSettingNotFound exactly once, and every field keeps
    ' its default.
    Dim form = OpenMain(messages)
    Assert.That(messages, [Is].EqualTo({Res.exSettingNotFound}))
    Assert.That(form.Text, [Is].EqualTo("rateClick Configuration Tool"))
    Assert.That(form.TabControl.TabPages.Count, [Is].EqualTo(3))
    Assert.That(form.txtRunTime.Text, [Is].EqualTo("01:00"))
    Assert.That(form.cmbNoRateAction.Text, [Is].EqualTo("Do nothing"))
    Assert.That(form.cmbLanguage.Text, [Is].EqualTo("English"))
    Assert.That(form.cmbILSRateSource.SelectedIndex, [Is].EqualTo(0))
    Assert.That(form.cmbRateExistsAction.Text, [Is].EqualTo("Overwrite with new rate"))
    Assert.That(form.cmbUpDown.Text, [Is].EqualTo("Down"))
    form.Close()
  End Sub

  <Test>
  Public Sub AboutOpensAndExitCloses()
    Dim form = OpenMain()
    ' The About window is the one answered message, and afterwards no About window is still
    ' visible.
    Assert.That(Answering(Sub() form.AboutToolStripMenuItem.PerformClick()), [Is].EqualTo({"About rateClick"}))
    Assert.That(Application.OpenForms.OfType(Of About)().Any(Function(about) about.Visible), [Is].False)
    ' Each exit path disposes the form, so a second window has to be opened to test the button.
    form.ExitToolStripMenuItem.PerformClick()
    Assert.That(form.IsDisposed, [Is].True)
    form = OpenMain()
    form.btnExit.PerformClick()
    Assert.That(form.IsDisposed, [Is].True)
  End Sub

  <Test>
  Public Sub TrustedHidesLoginAndRoundingShowsDigits()
    Dim form = OpenMain()
    form.useTrusted.Checked = True
    Assert.That(form.txtLoginName.Visible OrElse form.txtLoginPassword.Visible, [Is].False)
    form.useTrusted.Checked = False
    Assert.That(form.txtLoginName.Visible AndAlso form.txtLoginPassword.Visible, [Is].True)
    form.TabControl.SelectedIndex = 2
    ' Emptying the digits before rounding is switched on shows that switching it on puts back 2.
    form.txtDecimalDigits.Text = ""
    form.chkRounding.Checked = True
    Assert.That(form.cmbUpDown.Visible AndAlso form.txtDecimalDigits.Visible, [Is].True)
    Assert.That(form.txtDecimalDigits.Text, [Is].EqualTo("2"))
    form.Close()
  End Sub

  <Test>
  Public Sub LocalServerNameIsRefused()
    Dim form = OpenMain()
    ' "LocalHost" is refused as soon as it is typed and again on save, and no settings key gets
    ' written.
    Assert.That(Answering(Sub() form.txtServerName.Text = "LocalHost"), [Is].EqualTo({"Please input the server's real name"}))
    Assert.That(Answering(Sub() form.btnSave.PerformClick()), [Is].EqualTo({"Please input the server's real name"}))
    Assert.That(Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick"), [Is].Null)
    form.Close()
  End Sub

  <Test>
  Public Sub ConnectListsTheServersCompanies()
    Dim form = OpenMain()
    Assert.That(Connect(form, "wrong")(0), Does.Contain("password"))
    Dim messages = Connect(form)
    ' The count in the message must equal the number of listed companies. The trusted connection
    ' also reaches the list.
    Assert.That(messages, [Is].EqualTo({String.Format("There are {0} companies in the selected server", form.cmbCompanies.Items.Count)}))
    Assert.That(form.cmbCompanies.Items, Has.Member("Test Israel Ltd (rc_test_ils)").And.Member("Test US Inc (rc_test_usd)"))
    form.useTrusted.Checked = True
    Assert.That(Answering(Sub() form.Button1.PerformClick())(0), Does.StartWith("There are"))
    form.Close()
  End Sub

  <Test>
  Public Sub AddAndRemoveCompanies()
    Dim form = OpenMain()
    Connect(form)
    ' A failed add shows exCannotConnectToCompany with Company_Connect's "code: description" and
    ' adds no row. txtDBName already holds the database taken from the chosen item.
    Dim messages = AddCompany(form, "Test US Inc (rc_test_usd)", "wrong")
    Assert.That(messages, [Is].EqualTo({String.Format(Res.exCannotConnectToCompany, "Test US Inc (rc_test_usd)", "-3: Wrong user name or password for company rc_test_usd")}))
    Assert.That(form.grdCompanies.RowCount, [Is].EqualTo(0))
    Assert.That(form.txtDBName.Text, [Is].EqualTo("rc_test_usd"))
    Assert.That(AddCompany(form, "Test US Inc (rc_test_usd)", "secret"), [Is].Empty)
    Assert.That(AddCompany(form, "Test Israel Ltd (rc_test_ils)", "secret"), [Is].Empty)
    ' Each row is joined with "|" as company, database, user, base currency and password.
    Dim cells = From row In form.grdCompanies.Rows.Cast(Of DataGridViewRow)() Select String.Join("|", From cell In row.Cells.Cast(Of DataGridViewCell)() Select cell.Value)
    Assert.That(cells, [Is].EqualTo({"Test US Inc (rc_test_usd)|rc_test_usd|manager|USD|secret", "Test Israel Ltd (rc_test_ils)|rc_test_ils|manager|ILS|secret"}))
    form.grdCompanies.Rows(0).Selected = True
    ' Button3 removes the selected first row, leaving the ILS company.
    form.Button3.PerformClick()
    Assert.That(form.grdCompanies.RowCount, [Is].EqualTo(1))
    Assert.That(form.grdCompanies(1, 0).Value, [Is].EqualTo("rc_test_ils"))
    form.Close()
  End Sub

  <Test>
  Public Sub SaveSettingsWritesRegistryAndMakesTheUserObjects()
    ' Sets a value other than the default in every field. Saving twice shows that the second save
    ' neither fails on existing user tables, fields and objects nor repeats currency rows.
    Dim configure = Sub(form As Main)
                      form.txtRunTime.Text = "07:30"
                      form.cmbLanguage.SelectedValue = "he-IL"
                      form.cmbNoRateAction.SelectedIndex = 1
                      form.cmbRateExistsAction.SelectedIndex = 0
                      form.cmbILSRateSource.SelectedIndex = 3
                      form.chkRounding.Checked = True
                      form.cmbUpDown.SelectedIndex = 2
                      form.txtDecimalDigits.Text = "4"
                    End Sub
    SaveSettings(configure)
    SaveSettings(configure)
    For Each database In {"rc_test_ils", "rc_test_usd"}
      ' The ILS company gets an ISO code for every currency, while the USD company's ILS row has
      ' an empty U_ISOCode. The descriptions follow the chosen he-IL language.
      Assert.That(Query(database, "Select string_agg(Code || '=' || coalesce(U_ISOCode, ''), ',' Order by DocEntry) From ""@IXLAREN_RATE_CURRENCIES"""),
                  [Is].EqualTo(If(database = "rc_test_ils", "EUR=EUR,GBP=GBP,USD=USD,JPY=JPY", "EUR=EUR,GBP=GBP,ILS=,JPY=JPY")))
      Assert.That(Query(database, "Select Descr From OUTB Where TableName = 'IXLAREN_RATE_CURRENCIES'"), [Is].EqualTo("מטבעות לעדכון שערים"))
      Assert.That(Query(database, "Select Descr From CUFD Where AliasID = 'ISOCode'"), [Is].EqualTo("קוד ISO של המטבע"))
      Assert.That(Query(database, "Select TableName From OUDO"), [Is].EqualTo("IXLAREN_RATE_CURRENCIES"))
    Next
    Dim settings = Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick")
    Assert.That(settings.GetValue("SQLServer"), [Is].EqualTo(Server))
    Assert.That(settings.OpenSubKey("Companies\rc_test_usd").GetValue("LocalCurr"), [Is].EqualTo("USD"))
    ' Both stored passwords are bytes, and neither plain password appears in their text.
    For Each stored In {settings.GetValue("SQLPassword"), settings.OpenSubKey("Companies\rc_test_usd").GetValue("Password")}
      Assert.That(Text.Encoding.UTF8.GetString(CType(stored, Byte())), Does.Not.Contain(LoginPassword).And.Not.Contain("secret"))
    Next

    Dim messages As List(Of String) = Nothing
    Dim reopened = OpenMain(messages)
    ' With saved settings, opening shows no message and every field shows what was saved.
    Assert.That(messages, [Is].Empty)
    Assert.That({reopened.txtServerName.Text, reopened.txtLoginName.Text, reopened.txtLoginPassword.Text, reopened.cmbServerType.Text, reopened.txtRunTime.Text,
                 reopened.cmbLanguage.Text, reopened.cmbNoRateAction.Text, reopened.cmbRateExistsAction.Text, reopened.cmbILSRateSource.Text, reopened.cmbUpDown.Text, reopened.txtDecimalDigits.Text},
                [Is].EqualTo({Server, Login, LoginPassword, "dst_MSSQL", "07:30", "Hebrew", "Get rate defined yesterday", "Skip", "Bank Leumi - Cheques Sale", "Mathematically", "4"}))
    Assert.That(reopened.useTrusted.Checked, [Is].False)
    Assert.That(reopened.chkRounding.Checked, [Is].True)
    Assert.That(reopened.grdCompanies.RowCount, [Is].EqualTo(2))
    Assert.That(reopened.cmbCompanies.Items, Has.Member("Test US Inc (rc_test_usd)"))
    reopened.Close()
  End Sub

  <Test>
  Public Sub BlankRunTimeIsRefused()
    Dim form = OpenMain()
    ' A real server name lets the run time be the check that refuses the save.
    form.txtServerName.Text = Server
    form.txtRunTime.Text = ""
    Assert.That(Answering(Sub() form.btnSave.PerformClick()), [Is].EqualTo({Res.exInvalidRunTime}))
    Assert.That(Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick"), [Is].Null)
    form.Close()
  End Sub
End Class
