' Stand-in for SAPbobsCOM's user metadata objects (see Company.vb). Each Add records the table,
' field or object in the company's metadata table (OUTB, CUFD, OUDO) and makes what it describes,
' in one transaction. Adding one that exists fails with Company.errAlreadyExists.
Imports Npgsql

Public MustInherit Class UserMetaData
  Protected ReadOnly company As Company

  Friend Sub New(ByVal company As Company)
    Me.company = company
  End Sub

  ''' <summary>PostgreSQL's quoting of a name.</summary>
  Protected Shared Function Quote(ByVal name As String) As String
    Return """" & name.Replace("""", """""") & """"
  End Function

  Protected Function AddRecord(ByVal insertSql As String, ByVal ddl As String, ByVal ParamArray values() As Object) As Integer
    Using transaction = company.Connection.BeginTransaction()
      Try
        Using command = company.NewCommand(insertSql, values)
          command.ExecuteNonQuery()
        End Using
        If ddl IsNot Nothing Then
          Using command = company.NewCommand(ddl)
            command.ExecuteNonQuery()
          End Using
        End If
        transaction.Commit()
        Return 0
      Catch ex As PostgresException When ex.SqlState = "23505"
        Return company.Fail(Company.errAlreadyExists, ex.MessageText)
      Catch ex As PostgresException
        Return company.Fail(Company.errFailed, ex.MessageText)
      End Try
    End Using
  End Function
End Class

''' <summary>A user table "@TableName" with the columns DocEntry, Code and Name.</summary>
Public Class UserTablesMD
  Inherits UserMetaData
  Public TableName As String
  Public TableDescription As String

  Friend Sub New(ByVal company As Company)
    MyBase.New(company)
  End Sub

  Public Function Add() As Integer
    Return AddRecord("Insert into OUTB (TableName, Descr) Values (@p0, @p1)",
                     "Create Table " & Quote("@" & TableName) & " (DocEntry integer, Code varchar(50), Name varchar(100))",
                     TableName, TableDescription)
  End Function
End Class

''' <summary>A user field, the column U_Name of the table TableName.</summary>
Public Class UserFieldsMD
  Inherits UserMetaData
  Public TableName As String
  Public Name As String
  Public Description As String

  Friend Sub New(ByVal company As Company)
    MyBase.New(company)
  End Sub

  Public Function Add() As Integer
    ' Column names fold to lower case, as unquoted names in the program's SQL do.
    Return AddRecord("Insert into CUFD (TableID, AliasID, Descr) Values (@p0, @p1, @p2)",
                     "Alter Table " & Quote(TableName) & " Add Column " & Quote(("U_" & Name).ToLowerInvariant()) & " varchar(254)",
                     TableName, Name, Description)
  End Function
End Class

''' <summary>A user object registered on the user table TableName.</summary>
Public Class UserObjectsMD
  Inherits UserMetaData
  Public Code As String
  Public Name As String
  Public TableName As String

  Friend Sub New(ByVal company As Company)
    MyBase.New(company)
  End Sub

  Public Function Add() As Integer
    Return AddRecord("Insert into OUDO (Code, Name, TableName) Values (@p0, @p1, @p2)", Nothing, Code, Name, TableName)
  End Function
End Class
