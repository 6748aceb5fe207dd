' Base class that gives each instance its own DataAdapter, a FLUSH flag that starts False and an
' HTML-encoding switch that starts True.
Imports O.STORAGE.CODEBOOK.CC
Imports System.Data.OleDb
Imports O.VAR.myOLEDB

Namespace Global.O.STORAGE.CODEBOOK
    Public MustInherit Class cMain
        Public FLUSH As Boolean = False              'def false okrem  insert , delete , update 
        Public myDao As New DataAdapter
        Public UseHtmlEncoding As Boolean = True

    End Class
End Namespace
