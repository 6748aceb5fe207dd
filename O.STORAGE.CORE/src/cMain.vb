' Base giving each instance its own myDao data adapter and two flag fields.
Imports O.VAR.myOLEDB
Public MustInherit Class cMain
    Public FLUSH As Boolean = False
    Public myDao As New DataAdapter
    Public UseHtmlEncoding As Boolean = True

End Class
