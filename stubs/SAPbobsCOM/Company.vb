' Stand-in for SAP Business One's DI API (SAPbobsCOM), which can't be had here (no COM, no SAP
' server). A company is a PostgreSQL database made from schema.sql, reached through Npgsql. It holds
' only the members that rateClick calls.
Imports Npgsql

Public Enum BoDataServerTypes
  dst_MSSQL = 1
  dst_MSSQL2005 = 4
End Enum

Public Enum BoObjectTypes
  oUserFields
  oUserTables
  oUserObjectsMD
  BoRecordset
  BoBridge
End Enum

Public Class Company
  Public Server As String
  Public UseTrusted As Boolean
  Public DbUserName As String
  Public DbPassword As String
  Public CompanyDB As String
  Public UserName As String
  Public Password As String
  ' The server types are treated alike.
  Public DbServerType As BoDataServerTypes

  ' The error codes of Connect and of the user metadata objects' Add.
  Friend Const errServerLogin As Integer = -1
  Friend Const errNoCompany As Integer = -2
  Friend Const errCompanyLogin As Integer = -3
  Friend Const errAlreadyExists As Integer = -4
  Friend Const errFailed As Integer = -5

  Friend Connection As NpgsqlConnection
  Private lastErrorCode As Integer
  Private lastErrorDescription As String = ""

  ''' <summary>
  ''' Opens a database of the server with the server login, or with a trusted connection as the
  ''' operating system's user with no password.
  ''' </summary>
  Private Function OpenDatabase(ByVal database As String) As NpgsqlConnection
    Dim builder As New NpgsqlConnectionStringBuilder
    builder.Host = Server
    builder.Database = database
    builder.Pooling = False
    If UseTrusted Then
      builder.Username = Environment.UserName
    Else
      builder.Username = DbUserName
      builder.Password = DbPassword
    End If
    Dim newConnection As New NpgsqlConnection(builder.ConnectionString)
    newConnection.Open()
    Return newConnection
  End Function

  Friend Function Fail(ByVal code As Integer, ByVal description As String) As Integer
    lastErrorCode = code
    lastErrorDescription = description
    Return code
  End Function

  ''' <summary>
  ''' Connects to CompanyDB and checks UserName and Password against the company's users (OUSR).
  ''' Returns 0 on success.
  ''' </summary>
  Public Function Connect() As Integer
    Disconnect()
    Try
      Connection = OpenDatabase(CompanyDB)
    Catch ex As PostgresException When ex.SqlState = "3D000"
      Return Fail(errNoCompany, "Company database " & CompanyDB & " not found")
    Catch ex As Exception
      Return Fail(errServerLogin, "Cannot log in to server " & Server & ": " & ex.Message)
    End Try
    Try
      Using command As New NpgsqlCommand("Select count(*) From OUSR Where USER_CODE = @user And PASSWORD = @password", Connection)
        command.Parameters.AddWithValue("user", If(UserName, ""))
        command.Parameters.AddWithValue("password", If(Password, ""))
        If CLng(command.ExecuteScalar()) = 1 Then Return 0
      End Using
      Disconnect()
      Return Fail(errCompanyLogin, "Wrong user name or password for company " & CompanyDB)
    Catch ex As PostgresException
      Disconnect()
      Return Fail(errNoCompany, CompanyDB & " is not a company database: " & ex.MessageText)
    End Try
  End Function

  Public Sub Disconnect()
    If Connection IsNot Nothing Then Connection.Dispose()
    Connection = Nothing
  End Sub

  Public Function GetLastErrorCode() As Integer
    Return lastErrorCode
  End Function

  Public Function GetLastErrorDescription() As String
    Return lastErrorDescription
  End Function

  ''' <summary>
  ''' Lists the server's companies without Connect: field 0 the database, field 1 the company's name
  ''' (OADM.CompnyName), a row for each database that holds a company.
  ''' </summary>
  Public Function GetCompanyList() As Recordset
    Dim companies As New Recordset(Me)
    Dim databases As New List(Of String)
    Using serverConnection = OpenDatabase("postgres"), command As New NpgsqlCommand("Select datname From pg_database Where Not datistemplate Order by datname", serverConnection)
      Using reader = command.ExecuteReader()
        While reader.Read()
          databases.Add(reader.GetString(0))
        End While
      End Using
    End Using
    For Each database In databases
      Try
        Using companyConnection = OpenDatabase(database), command As New NpgsqlCommand("Select CompnyName From OADM", companyConnection)
          companies.AddRow(database, Convert.ToString(command.ExecuteScalar()))
        End Using
      Catch ex As PostgresException
        ' Not a company, or a database the login can't open.
      End Try
    Next
    Return companies
  End Function

  Public Function GetCompanyService() As CompanyService
    Return New CompanyService(Me)
  End Function

  Public Function GetBusinessObject(ByVal Object_Type As BoObjectTypes) As Object
    Select Case Object_Type
      Case BoObjectTypes.BoRecordset
        Return New Recordset(Me)
      Case BoObjectTypes.oUserTables
        Return New UserTablesMD(Me)
      Case BoObjectTypes.oUserFields
        Return New UserFieldsMD(Me)
      Case BoObjectTypes.oUserObjectsMD
        Return New UserObjectsMD(Me)
      Case BoObjectTypes.BoBridge
        Return New SBObob(Me)
      Case Else
        Return Nothing
    End Select
  End Function

  ''' <summary>
  ''' Runs a command on the connected company with the values as parameters @p0, @p1, ...
  ''' </summary>
  Friend Function NewCommand(ByVal sql As String, ByVal ParamArray values() As Object) As NpgsqlCommand
    Dim command As New NpgsqlCommand(sql, Connection)
    For i As Integer = 0 To values.Length - 1
      command.Parameters.AddWithValue("p" & i, values(i))
    Next
    Return command
  End Function
End Class

Public Class CompanyService
  Private ReadOnly company As Company

  Friend Sub New(ByVal company As Company)
    Me.company = company
  End Sub

  Public Function GetAdminInfo() As AdminInfo
    Using command = company.NewCommand("Select MainCurncy From OADM")
      Return New AdminInfo With {.LocalCurrency = Convert.ToString(command.ExecuteScalar())}
    End Using
  End Function
End Class

Public Class AdminInfo
  Public LocalCurrency As String
End Class
