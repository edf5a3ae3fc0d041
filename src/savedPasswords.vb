Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The database and company passwords that Save Settings keeps in the machine-wide registry,
''' encrypted for this machine, so that any of its users and services can read them back.
''' </summary>
Module savedPasswords
  Function protect(ByVal password As String) As Byte()
    Return ProtectedData.Protect(Encoding.UTF8.GetBytes(password), Nothing, DataProtectionScope.LocalMachine)
  End Function

  ''' <summary>A password saved as text, before they were encrypted, is read as it is until the next save.</summary>
  Function unprotect(ByVal stored As Object) As String
    If TypeOf stored Is Byte() Then Return Encoding.UTF8.GetString(ProtectedData.Unprotect(CType(stored, Byte()), Nothing, DataProtectionScope.LocalMachine))
    Return stored.ToString
  End Function
End Module
