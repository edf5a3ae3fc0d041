' Stand-in for SAPbobsCOM's business object for currency rates (see Company.vb): the company's
' exchange rates table ORTT.

Public Class SBObob
  Private ReadOnly company As Company

  Friend Sub New(ByVal company As Company)
    Me.company = company
  End Sub

  ''' <summary>The rate of Currency on RateDate as field 0; no row when there is none.</summary>
  Public Function GetCurrencyRate(ByVal Currency As String, ByVal RateDate As Date) As Recordset
    Dim rate As New Recordset(company)
    Using command = company.NewCommand("Select Rate From ORTT Where Currency = @p0 And RateDate = @p1", Currency, RateDate.Date)
      rate.Load(command)
    End Using
    Return rate
  End Function

  Public Sub SetCurrencyRate(ByVal Currency As String, ByVal RateDate As Date, ByVal Rate As Decimal)
    Using command = company.NewCommand("Insert into ORTT (RateDate, Currency, Rate) Values (@p0, @p1, @p2) " &
                                       "On Conflict (RateDate, Currency) Do Update Set Rate = Excluded.Rate", RateDate.Date, Currency, Rate)
      command.ExecuteNonQuery()
    End Using
  End Sub
End Class
