Imports Microsoft.Win32
Imports System.Configuration
Imports System.Globalization
Imports System.Xml.Linq

''' <summary>
''' Sets today's exchange rates in every company that the saved settings (HKLM\Software\brameVik\rateClick)
''' list, from the chosen source of rates against ILS.
''' </summary>
Public Class ratesUpdater
  ''' <summary>
  ''' Only ignorFailures keeps going after a failure is logged. The checks test for "&lt;&gt;
  ''' ignorFailures", so any other value rethrows.
  ''' </summary>
  Public Enum exceptionHandlingActions
    throwFailures
    ignorFailures
  End Enum

  ''' <summary>
  ''' With noLog, log discards every line.
  ''' </summary>
  Public Enum logOptions
    noLog
    toFile
  End Enum

  ''' <summary>
  ''' Must name a writable file whenever logOption is toFile; AppendAllText creates it if it is
  ''' missing.
  ''' </summary>
  Public logFileName As String
  Public exceptionHandling As exceptionHandlingActions = exceptionHandlingActions.throwFailures
  Public logOption As logOptions = logOptions.noLog

  Private Server, DbUserName, DbPassword As String
  Private UseTrusted As Boolean
  Private ServerType As SAPbobsCOM.BoDataServerTypes
  ''' <summary>
  ''' ILSRateSource selects the config key "ILSRateSource" followed by its number. NoRateAction 1
  ''' copies yesterday's rate, and any other value does nothing. RateExistsAction 0 skips a currency
  ''' that already has today's rate, and any other value overwrites it.
  ''' </summary>
  Private ILSRateSource, NoRateAction, RateExistsAction, roundType, roundDigits As Integer
  ''' <summary>
  ''' When roundExists is False, roundType and roundDigits are not reloaded and round is never
  ''' called.
  ''' </summary>
  Private roundExists As Boolean
  ' Each company as its database, user name, password and base currency.
  Private Companies As New List(Of String())

  ''' <summary>
  ''' Reads what Main's Save Settings wrote. Missing settings throw as Main's reading does; the
  ''' preferences that Main reads with a default get the same default.
  ''' </summary>
  Public Sub loadConfigurations()
    Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\brameVik\rateClick", False)
    If regKey Is Nothing Then Throw New Exception(My.Resources.exSettingNotFound)
    ' All required values are checked before any field is assigned, so an incomplete key throws
    ' and leaves the previous settings in place.
    For Each name In {"SQLServerType", "SQLServer", "SQLUserName", "SQLPassword", "SQLUseTrusted"}
      If regKey.GetValue(name) Is Nothing Then Throw New Exception(My.Resources.exSettingNotFound)
    Next
    Server = regKey.GetValue("SQLServer").ToString
    DbUserName = regKey.GetValue("SQLUserName").ToString
    ' unprotect accepts either encrypted bytes or older plain text.
    DbPassword = unprotect(regKey.GetValue("SQLPassword"))
    ' Only the text "1" means trusted; any other value means a server login.
    UseTrusted = (regKey.GetValue("SQLUseTrusted").ToString = "1")
    ' The value holds the enum's number, and CInt throws if it is not numeric.
    ServerType = CType(CInt(regKey.GetValue("SQLServerType")), SAPbobsCOM.BoDataServerTypes)
    ILSRateSource = CInt(regKey.GetValue("ILSRateSource", 0))
    NoRateAction = CInt(regKey.GetValue("NoRateAction", 0))
    ' The default of 1 overwrites existing rates.
    RateExistsAction = CInt(regKey.GetValue("RateExistsAction", 1))
    roundExists = (CInt(regKey.GetValue("roundExists", 0)) = 1)
    If roundExists Then
      roundType = CInt(regKey.GetValue("roundType", 1))
      roundDigits = CInt(regKey.GetValue("roundDigits", 2))
    End If

    Dim companiesKey As RegistryKey = regKey.OpenSubKey("Companies", False)
    If companiesKey Is Nothing Then Throw New Exception(My.Resources.exNoCompaniesDefined)
    ' Clearing first keeps a second call from listing each company twice. If a record fails
    ' partway, the companies read before it are left in the list.
    Companies.Clear()
    For Each database In companiesKey.GetSubKeyNames
      Dim record As RegistryKey = companiesKey.OpenSubKey(database, False)
      For Each name In {"UserName", "Password", "LocalCurr"}
        If record.GetValue(name) Is Nothing Then Throw New Exception(My.Resources.exCorruptSettings)
      Next
      ' The array layout is 0 database, 1 user name, 2 password, 3 base currency.
      Companies.Add({database, record.GetValue("UserName").ToString, unprotect(record.GetValue("Password")), record.GetValue("LocalCurr").ToString})
      record.Close()
    Next
    companiesKey.Close()
    regKey.Close()
  End Sub

  ''' <summary>
  ''' Rates are read once for all companies, and a failure in readRates always throws. Each company
  ''' is connected, updated and then disconnected in Finally, so a failed update still disconnects.
  ''' Connect failures are logged and handled like update failures.
  ''' </summary>
  Public Sub updateAllRatesInAllCompanies()
    Dim rates As Dictionary(Of String, Decimal) = readRates()
    For Each company In Companies
      Try
        IXLAREN.B1.B1.Company_Connect(Server, UseTrusted, DbUserName, DbPassword, company(0), company(1), company(2), DbPassword, Nothing, ServerType)
        Try
          log(company(0) & ": updating rates against " & company(3))
          updateCompanyRates(company(0), company(3), rates)
        Finally
          IXLAREN.B1.B1.Company_Disconnect()
        End Try
      Catch ex As Exception
        log(company(0) & ": failed: " & ex.Message)
        ' Throw rethrows the original exception, and the remaining companies are left untouched.
        If exceptionHandling <> exceptionHandlingActions.ignorFailures Then Throw
      End Try
    Next
  End Sub

  ''' <summary>
  ''' The ILS price of one unit of each currency, by its ISO code, from the source's address in
  ''' the program's config file. The source is currency XML in the Bank of Israel's layout.
  ''' </summary>
  Private Function readRates() As Dictionary(Of String, Decimal)
    ' For example, ILSRateSource 3 reads appSettings "ILSRateSource3".
    Dim address As String = ConfigurationManager.AppSettings("ILSRateSource" & ILSRateSource)
    If String.IsNullOrEmpty(address) Then
      Throw New Exception("No address is set for rate source " & ILSRateSource & " (ILSRateSource" & ILSRateSource & " in the program's config file)")
    End If
    Dim rates As New Dictionary(Of String, Decimal)
    ' The descendants axis finds CURRENCY elements at any depth. RATE is divided by UNIT with a
    ' '.' decimal point: RATE 2.5 with UNIT 100 gives 0.025 ILS per unit. Codes are trimmed and
    ' upper-cased, a repeated code keeps its last value, and a UNIT of 0 throws.
    For Each currency In XDocument.Load(address)...<CURRENCY>
      rates(currency.<CURRENCYCODE>.Value.Trim.ToUpper) = Decimal.Parse(currency.<RATE>.Value, CultureInfo.InvariantCulture) / Decimal.Parse(currency.<UNIT>.Value, CultureInfo.InvariantCulture)
    Next
    Return rates
  End Function

  ''' <summary>
  ''' Currencies come from the user table in DocEntry order: Code is the company's currency and
  ''' U_ISOCode is the key into rates. Each currency's outcome or failure is logged, and a failure
  ''' is rethrown unless ignorFailures is set.
  ''' </summary>
  Private Sub updateCompanyRates(ByVal database As String, ByVal baseCurrency As String, ByVal rates As Dictionary(Of String, Decimal))
    Dim currencies = CType(IXLAREN.B1.B1.com.GetBusinessObject(SAPbobsCOM.BoObjectTypes.BoRecordset), SAPbobsCOM.Recordset)
    Dim bridge = CType(IXLAREN.B1.B1.com.GetBusinessObject(SAPbobsCOM.BoObjectTypes.BoBridge), SAPbobsCOM.SBObob)
    currencies.DoQuery("Select Code, U_ISOCode From [@IXLAREN_RATE_CURRENCIES] Order by DocEntry")
    While Not currencies.EoF
      Dim code As String = currencies.Fields.Item(0).Value.ToString
      Try
        log(database & " " & code & ": " & updateRate(bridge, code, currencies.Fields.Item(1).Value.ToString, baseCurrency, rates))
      Catch ex As Exception
        log(database & " " & code & ": failed: " & ex.Message)
        If exceptionHandling <> exceptionHandlingActions.ignorFailures Then Throw
      End Try
      ' MoveNext runs after the Try, so after an ignored failure the loop still moves to the next
      ' row.
      currencies.MoveNext()
    End While
  End Sub

  ''' <summary>Sets today's rate of one currency as the settings say, and tells what was done.</summary>
  Private Function updateRate(ByVal bridge As SAPbobsCOM.SBObob, ByVal code As String, ByVal isoCode As String, ByVal baseCurrency As String, ByVal rates As Dictionary(Of String, Decimal)) As String
    Dim rate As Decimal
    ' When RateExistsAction is 0, an existing rate for today is found before the source is
    ' consulted.
    If RateExistsAction = 0 AndAlso Not bridge.GetCurrencyRate(code, Date.Today).EoF Then Return "today's rate exists, skipped"
    ' Source rates are ILS per unit, so a non-ILS base needs a cross rate. In a USD company with
    ' EUR at 4.0 and USD at 3.6, EUR gets 4.0 / 3.6 = 1.111…. The keys are upper-case, so an ISO
    ' code in any other case, or an empty one, goes to the no-rate branch.
    If rates.ContainsKey(isoCode) AndAlso (baseCurrency = "ILS" OrElse rates.ContainsKey(baseCurrency)) Then
      rate = rates(isoCode)
      If baseCurrency <> "ILS" Then rate /= rates(baseCurrency)
      If roundExists Then rate = round(rate)
    ElseIf NoRateAction = 1 Then
      ' Yesterday's rate is copied as stored, without rounding.
      Dim yesterday As SAPbobsCOM.Recordset = bridge.GetCurrencyRate(code, Date.Today.AddDays(-1))
      If yesterday.EoF Then Return "no rate in the source nor yesterday, nothing done"
      rate = CDec(yesterday.Fields.Item(0).Value)
    Else
      Return "no rate in the source, nothing done"
    End If
    ' Today's rate is written whether or not one exists, so with RateExistsAction other than 0 it
    ' overwrites.
    bridge.SetCurrencyRate(code, Date.Today, rate)
    Return "rate set to " & rate.ToString(CultureInfo.InvariantCulture)
  End Function

  ''' <summary>roundType 0 rounds up, 1 down, 2 mathematically (halves away from zero).</summary>
  Private Function round(ByVal rate As Decimal) As Decimal
    ' For example, roundDigits 2 gives a scale of 100.
    Dim scale As Decimal = CDec(10 ^ roundDigits)
    Select Case roundType
      Case 0
        ' With 2 digits, 3.6241 scales to 362.41. Ceiling gives 363, so the result is 3.63; Floor
        ' gives 3.62.
        Return Math.Ceiling(rate * scale) / scale
      Case 1
        Return Math.Floor(rate * scale) / scale
      Case Else
        ' Every roundType other than 0 and 1 lands here, so 3.625 becomes 3.63. Math.Round throws
        ' for roundDigits outside 0 to 28.
        Return Math.Round(rate, roundDigits, MidpointRounding.AwayFromZero)
    End Select
  End Function

  Private Sub log(ByVal line As String)
    ' Each line opens and closes the file separately.
    If logOption = logOptions.toFile Then IO.File.AppendAllText(logFileName, line & Environment.NewLine)
  End Sub
End Class
