' Stand-in for SAPbobsCOM's Recordset (see Company.vb): the rows of a query, read into memory.
Imports System.Text.RegularExpressions
Imports Npgsql

Public Class Recordset
  Private ReadOnly company As Company
  Private rows As New List(Of Object())
  Private position As Integer

  Friend Sub New(ByVal company As Company)
    Me.company = company
  End Sub

  ''' <summary>
  ''' Runs the SQL on the connected company. T-SQL's [name] quoting becomes PostgreSQL's "name".
  ''' </summary>
  Public Sub DoQuery(ByVal QueryStr As String)
    Using command = company.NewCommand(Regex.Replace(QueryStr, "\[([^\]]*)\]", """$1"""))
      Load(command)
    End Using
  End Sub

  Friend Sub Load(ByVal command As NpgsqlCommand)
    rows = New List(Of Object())
    position = 0
    Using reader = command.ExecuteReader()
      While reader.Read()
        Dim values(reader.FieldCount - 1) As Object
        reader.GetValues(values)
        rows.Add(values)
      End While
    End Using
  End Sub

  Friend Sub AddRow(ByVal ParamArray values() As Object)
    rows.Add(values)
  End Sub

  Public ReadOnly Property EoF As Boolean
    Get
      Return position >= rows.Count
    End Get
  End Property

  Public Sub MoveNext()
    position += 1
  End Sub

  Public ReadOnly Property Fields As Fields
    Get
      Return New Fields(rows(position))
    End Get
  End Property
End Class

Public Class Fields
  Private ReadOnly values() As Object

  Friend Sub New(ByVal values() As Object)
    Me.values = values
  End Sub

  ''' <summary>
  ''' Takes only a position here, unlike the DI API's Fields.Item, which also accepts a field name.
  ''' </summary>
  Public Function Item(ByVal Index As Integer) As Field
    Return New Field With {.Value = values(Index)}
  End Function
End Class

Public Class Field
  Public Value As Object
End Class
