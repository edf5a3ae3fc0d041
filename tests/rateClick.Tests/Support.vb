Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Npgsql
Imports NUnit.Framework
Imports Res = rateClick.My.Resources.Resources

''' <summary>
''' Two test companies on the PostgreSQL server that PGHOST names (its socket folder), the
''' program's registry settings, and the answering of the dialogs that the program shows.
''' </summary>
Module Support
  Public ReadOnly Server As String = If(Environment.GetEnvironmentVariable("PGHOST"), "/tmp/rateclick-pg")
  Public Const Login As String = "rc_test_login"
  Public Const LoginPassword As String = "login-pass"
  Public ReadOnly SourceFolder As String = "/tmp/rateClick.Tests"

  Function Open(ByVal database As String) As NpgsqlConnection
    Dim connection As New NpgsqlConnection("Host=" & Server & ";Database=" & database & ";Username=" & Environment.UserName & ";Pooling=false")
    connection.Open()
    Return connection
  End Function

  Function Query(ByVal database As String, ByVal sql As String, ByVal ParamArray values() As Object) As Object
    Using connection = Open(database), command As New NpgsqlCommand(sql, connection)
      For i As Integer = 0 To values.Length - 1
        command.Parameters.AddWithValue("p" & i, values(i))
      Next
      Return command.ExecuteScalar()
    End Using
  End Function

  ''' <summary>Makes the test companies anew from the stand-in's schema, and no settings.</summary>
  Sub Reset()
    Registry.LocalMachine.DeleteSubKeyTree("Software\brameVik\rateClick", False)
    Query("postgres", "Drop Database If Exists rc_test_ils With (Force)")
    Query("postgres", "Drop Database If Exists rc_test_usd With (Force)")
    Query("postgres", "Drop Role If Exists " & Login & "; Create Role " & Login & " Login Superuser Password '" & LoginPassword & "'")
    Dim schema = File.ReadAllText(Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../../../stubs/SAPbobsCOM/schema.sql"))
    For Each company In {({"rc_test_ils", "Test Israel Ltd", "ILS"}), ({"rc_test_usd", "Test US Inc", "USD"})}
      Query("postgres", "Create Database " & company(0))
      Query(company(0), schema)
      Query(company(0), "Insert into OADM Values (@p0, @p1); Insert into OUSR Values ('manager', 'secret'); " &
            "Insert into OCRN Values ('ILS', 'Shekel'), ('USD', 'US Dollar'), ('EUR', 'Euro'), ('GBP', 'Pound'), ('JPY', 'Yen')", company(1), company(2))
    Next
  End Sub

  ''' <summary>
  ''' Runs action, closing each message box that it shows and pressing OK in any other dialog, and
  ''' gives their texts.
  ''' </summary>
  Function Answering(ByVal action As Action) As List(Of String)
    Dim texts As New List(Of String)
    Using timer As New Windows.Forms.Timer With {.Interval = 50}
      AddHandler timer.Tick, Sub()
                               For Each form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                 If form.GetType().Name = "MessageBoxForm" Then
                                   texts.Add(CStr(form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)))
                                   form.Close()
                                 ElseIf form.Modal Then
                                   texts.Add(form.Text)
                                   CType(form.AcceptButton, Windows.Forms.Button).PerformClick()
                                 End If
                               Next
                             End Sub
      timer.Start()
      action()
    End Using
    Return texts
  End Function

  ''' <summary>Starts the main form as the program does; messages gets what it showed.</summary>
  Function OpenMain(Optional ByRef messages As List(Of String) = Nothing) As Main
    Dim form As New Main
    messages = Answering(Sub() form.Show())
    Return form
  End Function

  ''' <summary>Saves settings for both test companies through the main form, changed by configure.</summary>
  Sub SaveSettings(Optional ByVal configure As Action(Of Main) = Nothing)
    Dim form = OpenMain()
    form.txtServerName.Text = Server
    form.cmbServerType.SelectedIndex = 0
    form.txtLoginName.Text = Login
    form.txtLoginPassword.Text = LoginPassword
    form.grdCompanies.Rows.Add("Test Israel Ltd", "rc_test_ils", "manager", "ILS", "secret")
    form.grdCompanies.Rows.Add("Test US Inc", "rc_test_usd", "manager", "USD", "secret")
    If configure IsNot Nothing Then configure(form)
    Assert.That(Answering(Sub() form.btnSave.PerformClick()), [Is].EqualTo({Res.sSettingsSaved}))
    form.Close()
  End Sub

  ''' <summary>Writes a rate source: each currency as code, unit and the ILS price of the unit.</summary>
  Sub WriteSource(ByVal position As Integer, ByVal ParamArray currencies()() As Object)
    Directory.CreateDirectory(SourceFolder)
    Dim xml = <CURRENCIES><LAST_UPDATE>today</LAST_UPDATE>
                <%= From c In currencies Select <CURRENCY><NAME>n</NAME><UNIT><%= c(1) %></UNIT><CURRENCYCODE><%= c(0) %></CURRENCYCODE><RATE><%= c(2) %></RATE></CURRENCY> %>
              </CURRENCIES>
    xml.Save(Path.Combine(SourceFolder, "source" & position & ".xml"))
  End Sub

  ''' <summary>The company's rate of a currency on a date; Nothing when it has none.</summary>
  Function Rate(ByVal database As String, ByVal currency As String, ByVal day As Date) As Object
    Return Query(database, "Select Rate From ORTT Where Currency = @p0 And RateDate = @p1", currency, day)
  End Function

  Sub SetRate(ByVal database As String, ByVal currency As String, ByVal day As Date, ByVal value As Decimal)
    Query(database, "Insert into ORTT Values (@p0, @p1, @p2)", day, currency, value)
  End Sub
End Module
