Imports System.Xml.Linq

Namespace Global.IXLAREN.B1
  ''' <summary>
  ''' Connects a company through the DI API and adds to it the user tables, fields and objects that
  ''' an XML text describes:
  ''' &lt;UserObjects&gt;&lt;UserTable TableName TableDescription /&gt;
  ''' &lt;UserField TableName Name Description /&gt;&lt;UserObject Code Name TableName /&gt;&lt;/UserObjects&gt;
  ''' </summary>
  Public Module B1
    ''' <summary>The company that Company_Connect connected.</summary>
    Public com As SAPbobsCOM.Company

    ' What Add's error code is when the company already has the table, field or object.
    Private Const errAlreadyExists As Integer = -4

    ''' <summary>
    ''' Always drops the previous connection first, then puts the server login, company login and
    ''' server type on a new Company. Afterwards com refers to that company even when Connect fails,
    ''' because the exception comes after the assignment.
    ''' </summary>
    Public Sub Company_Connect(ByVal Server As String, ByVal UseTrusted As Boolean, ByVal DbUserName As String, ByVal DbPassword As String, ByVal CompanyDB As String, ByVal UserName As String, ByVal Password As String, ByVal Argument8 As String, ByVal Argument9 As Object, ByVal DbServerType As SAPbobsCOM.BoDataServerTypes)
      Company_Disconnect()
      com = New SAPbobsCOM.Company
      com.Server = Server
      com.UseTrusted = UseTrusted
      com.DbUserName = DbUserName
      com.DbPassword = DbPassword
      com.CompanyDB = CompanyDB
      com.UserName = UserName
      com.Password = Password
      com.DbServerType = DbServerType
      ' Connect returns 0 on success. Any other value becomes an exception reading "code:
      ' description", such as "-3: Wrong user name or password for company rc_test_usd", which the
      ' tests expect to see.
      If com.Connect() <> 0 Then Throw New Exception(com.GetLastErrorCode() & ": " & com.GetLastErrorDescription())
    End Sub

    Public Sub Company_Disconnect()
      ' Does nothing before the first Company_Connect. Afterwards com is not cleared, so it still
      ' holds the disconnected company.
      If com IsNot Nothing Then com.Disconnect()
    End Sub

    ''' <summary>
    ''' Parses the whole text and makes one unsaved UserTablesMD for each UserTable element. com
    ''' must be connected, because each object comes from it. Nothing reaches the company until
    ''' userTables_Add, and a root with no UserTable elements gives an empty list.
    ''' </summary>
    Public Function userTables_loadFromXml(ByVal Xml As String, ByVal Argument2 As Object) As List(Of SAPbobsCOM.UserTablesMD)
      Dim Tables As New List(Of SAPbobsCOM.UserTablesMD)
      ' The axis matches only direct children of the root element. Text that is not well-formed
      ' XML makes Parse throw before any object is made.
      For Each element In XElement.Parse(Xml).<UserTable>
        Dim Table = CType(com.GetBusinessObject(SAPbobsCOM.BoObjectTypes.oUserTables), SAPbobsCOM.UserTablesMD)
        ' A missing attribute gives Nothing, which is passed on unchanged.
        Table.TableName = element.@TableName
        Table.TableDescription = element.@TableDescription
        Tables.Add(Table)
      Next
      Return Tables
    End Function

    ''' <summary>
    ''' Works like userTables_loadFromXml but for UserField elements; a missing attribute likewise
    ''' gives Nothing.
    ''' </summary>
    Public Function userFields_loadFromXml(ByVal Xml As String, ByVal Argument2 As Object) As List(Of SAPbobsCOM.UserFieldsMD)
      Dim Fields As New List(Of SAPbobsCOM.UserFieldsMD)
      For Each element In XElement.Parse(Xml).<UserField>
        Dim Field = CType(com.GetBusinessObject(SAPbobsCOM.BoObjectTypes.oUserFields), SAPbobsCOM.UserFieldsMD)
        Field.TableName = element.@TableName
        Field.Name = element.@Name
        Field.Description = element.@Description
        Fields.Add(Field)
      Next
      Return Fields
    End Function

    ''' <summary>
    ''' Works like userTables_loadFromXml but for UserObject elements.
    ''' </summary>
    Public Function userObjects_loadFromXml(ByVal Xml As String, ByVal Argument2 As Object) As List(Of SAPbobsCOM.UserObjectsMD)
      Dim Objects As New List(Of SAPbobsCOM.UserObjectsMD)
      For Each element In XElement.Parse(Xml).<UserObject>
        Dim UserObject = CType(com.GetBusinessObject(SAPbobsCOM.BoObjectTypes.oUserObjectsMD), SAPbobsCOM.UserObjectsMD)
        UserObject.Code = element.@Code
        UserObject.Name = element.@Name
        UserObject.TableName = element.@TableName
        Objects.Add(UserObject)
      Next
      Return Objects
    End Function

    ''' <summary>
    ''' Adds in list order and stops at the first failure with an exception, so the tables added
    ''' before it stay added. A table that already exists counts as added, so running the same XML
    ''' again goes through.
    ''' </summary>
    Public Sub userTables_Add(ByVal Tables As List(Of SAPbobsCOM.UserTablesMD))
      For Each Table In Tables
        checkAdded(Table.Add(), True)
      Next
    End Sub

    ''' <summary>
    ''' Fields also always count an existing one as added, in the same way as tables.
    ''' </summary>
    Public Sub userFields_Add(ByVal Fields As List(Of SAPbobsCOM.UserFieldsMD))
      For Each Field In Fields
        checkAdded(Field.Add(), True)
      Next
    End Sub

    ''' <summary>With IgnoreExisting, an object that the company already has counts as added.</summary>
    Public Sub userObjects_Add(ByVal Objects As List(Of SAPbobsCOM.UserObjectsMD), ByVal IgnoreExisting As Boolean)
      ' Without IgnoreExisting, an object that already exists throws and stops the loop.
      For Each UserObject In Objects
        checkAdded(UserObject.Add(), IgnoreExisting)
      Next
    End Sub

    ''' <summary>
    ''' A Result of 0 passes. Any other Result throws unless IgnoreExisting is set and the company's
    ''' last error code equals errAlreadyExists. For example, Add returns nonzero with last code -4:
    ''' with IgnoreExisting True nothing happens, and with False it throws "-4: …".
    ''' </summary>
    Private Sub checkAdded(ByVal Result As Integer, ByVal IgnoreExisting As Boolean)
      ' The already-exists case is judged by GetLastErrorCode, not by Result itself.
      If Result <> 0 AndAlso Not (IgnoreExisting AndAlso com.GetLastErrorCode() = errAlreadyExists) Then
        Throw New Exception(com.GetLastErrorCode() & ": " & com.GetLastErrorDescription())
      End If
    End Sub
  End Module
End Namespace
