Imports System.IO
Imports Microsoft.Win32
Imports NUnit.Framework

''' <summary>Update Rates Now, and the rules of ratesUpdater that the saved settings choose.</summary>
<TestFixture>
Public Class RatesTests
  ''' <summary>
  ''' Each test starts from newly built companies with no saved settings, and position 0's source
  ''' quotes USD, GBP and JPY in ILS. JPY's unit of 100 means that 2.4567 is the price of 100 yen.
  ''' </summary>
  <SetUp>
  Public Sub SetUp()
    Reset()
    WriteSource(0, {"USD", 1, "3.7"}, {"GBP", 1, "4.945"}, {"JPY", 100, "2.4567"})
  End Sub

  ''' <summary>
  ''' Writes one value straight into the saved settings, so a test can change a rule without going
  ''' through the form. The key must already exist, so call SaveSettings first.
  ''' </summary>
  Private Sub Setting(ByVal name As String, ByVal value As Object)
    Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick", True).SetValue(name, value)
  End Sub

  ''' <summary>Updates as Main does, and gives the log's lines.</summary>
  Private Function Update() As String()
    Dim updater As New rateClick.ratesUpdater
    updater.loadConfigurations()
    updater.logFileName = Path.GetTempFileName()
    ' Failures are ignored and logged to a fresh temp file, so one company's error shows up in the
    ' returned lines instead of being thrown.
    updater.exceptionHandling = rateClick.ratesUpdater.exceptionHandlingActions.ignorFailures
    updater.logOption = rateClick.ratesUpdater.logOptions.toFile
    updater.updateAllRatesInAllCompanies()
    Return File.ReadAllLines(updater.logFileName)
  End Function

  <Test>
  Public Sub UpdateRatesNowSetsTodaysRatesInEveryCompany()
    SaveSettings()
    Dim form = OpenMain()
    form.TabControl.SelectedTab = form.tabCompanies
    ' Answering closes the completion question, so the log is never opened.
    Assert.That(Answering(Sub() form.btnUpdateRatesNow.PerformClick()), [Is].EqualTo({"All Done. Show Log File?"}))
    form.Close()
    ' JPY gives 2.4567 / 100 = 0.024567 per yen. The USD company gets GBP as 4.945 / 3.7 =
    ' 1.336486 to six places. Neither company gets a rate for its own currency, or for EUR, which
    ' the source lacks.
    Assert.That(Rate("rc_test_ils", "USD", Date.Today), [Is].EqualTo(3.7D))
    Assert.That(Rate("rc_test_ils", "JPY", Date.Today), [Is].EqualTo(0.024567D))
    Assert.That(Rate("rc_test_usd", "GBP", Date.Today), [Is].EqualTo(1.336486D))
    Assert.That(Rate("rc_test_ils", "EUR", Date.Today), [Is].Null)
    Assert.That(Rate("rc_test_usd", "ILS", Date.Today), [Is].Null)
  End Sub

  <Test>
  Public Sub RoundsUpDownAndMathematically()
    SaveSettings(Sub(form) form.chkRounding.Checked = True)
    WriteSource(0, {"USD", 1, "3.7012"}, {"GBP", 1, "4.945"})
    ' USD and GBP rounded Up, Down and Mathematically (halves away from zero), to 2 digits.
    Dim expected = {({3.71D, 4.95D}), ({3.7D, 4.94D}), ({3.7D, 4.95D})}
    ' roundType 0, 1 and 2 index the expected rows: 3.7012 becomes 3.71, 3.70, 3.70 and 4.945
    ' becomes 4.95, 4.94, 4.95. Only the halfway GBP value tells Down from Mathematically.
    For roundType As Integer = 0 To 2
      Setting("roundType", roundType)
      Update()
      Assert.That({Rate("rc_test_ils", "USD", Date.Today), Rate("rc_test_ils", "GBP", Date.Today)}, [Is].EqualTo(expected(roundType)))
    Next
  End Sub

  <Test>
  Public Sub ExistingRateIsSkippedOrOverwritten()
    SaveSettings()
    SetRate("rc_test_ils", "USD", Date.Today, 1D)
    ' With RateExistsAction 0, the rate already stored for today is kept and a skip is logged.
    ' With 1, it is replaced by the source's rate.
    Setting("RateExistsAction", 0)
    Assert.That(Update(), Has.Member("rc_test_ils USD: today's rate exists, skipped"))
    Assert.That(Rate("rc_test_ils", "USD", Date.Today), [Is].EqualTo(1D))
    Setting("RateExistsAction", 1)
    Update()
    Assert.That(Rate("rc_test_ils", "USD", Date.Today), [Is].EqualTo(3.7D))
  End Sub

  <Test>
  Public Sub MissingRateIsLeftOrTakenFromYesterday()
    SaveSettings()
    ' With the default NoRateAction, the missing EUR rate is only logged. With 1, yesterday's rate
    ' is copied to today.
    SetRate("rc_test_ils", "EUR", Date.Today.AddDays(-1), 4.1D)
    Assert.That(Update(), Has.Member("rc_test_ils EUR: no rate in the source, nothing done"))
    Assert.That(Rate("rc_test_ils", "EUR", Date.Today), [Is].Null)
    Setting("NoRateAction", 1)
    Update()
    Assert.That(Rate("rc_test_ils", "EUR", Date.Today), [Is].EqualTo(4.1D))
  End Sub

  <Test>
  Public Sub FailingCompanyIsLoggedAndTheOthersUpdated()
    SaveSettings()
    ' A wrong password fails only this company; the other one still gets its rate. An updater left
    ' on its default options throws the same -3 error instead of logging it.
    Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick\Companies\rc_test_ils", True).SetValue("Password", "wrong")
    Assert.That(Update(), Has.Member("rc_test_ils: failed: -3: Wrong user name or password for company rc_test_ils"))
    Assert.That(Rate("rc_test_usd", "GBP", Date.Today), [Is].EqualTo(1.336486D))
    Dim updater As New rateClick.ratesUpdater
    updater.loadConfigurations()
    Assert.That(Sub() updater.updateAllRatesInAllCompanies(), Throws.Exception.With.Message.StartsWith("-3:"))
  End Sub

  <Test>
  Public Sub SourceIsTheChosenPositionsAddress()
    SaveSettings()
    ' Position 1 gets its own source with USD 3.9, and ILSRateSource picks the position the update
    ' reads. Position 2 has no address, so the update throws.
    WriteSource(1, {"USD", 1, "3.9"})
    Setting("ILSRateSource", "1")
    Update()
    Assert.That(Rate("rc_test_ils", "USD", Date.Today), [Is].EqualTo(3.9D))
    Setting("ILSRateSource", "2")
    Assert.That(Sub() Update(), Throws.Exception.With.Message.StartsWith("No address is set for rate source 2"))
  End Sub

  <Test>
  Public Sub MissingSettingsThrowAsMainsReadingDoes()
    ' Before any save the settings are absent, giving the not-found text. Once saved, deleting one
    ' company's LocalCurr gives the corrupt-settings text instead.
    Dim updater As New rateClick.ratesUpdater
    Assert.That(Sub() updater.loadConfigurations(), Throws.Exception.With.Message.EqualTo(rateClick.My.Resources.Resources.exSettingNotFound))
    SaveSettings()
    Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick\Companies\rc_test_usd", True).DeleteValue("LocalCurr")
    Assert.That(Sub() updater.loadConfigurations(), Throws.Exception.With.Message.EqualTo(rateClick.My.Resources.Resources.exCorruptSettings))
  End Sub
End Class
