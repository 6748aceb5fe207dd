' Abstract base that gives derived classes a shared ODBC data adapter and two public flags.
Imports System.Data.Odbc
Public MustInherit Class cMain
    Public FLUSH As Boolean = False
    Public myDao As New OdbcDataAdapter
    Public UseHtmlEncoding As Boolean = True
End Class
