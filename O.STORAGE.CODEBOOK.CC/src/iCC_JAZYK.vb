' Reads all of C_JAZYK into a new DataTable through the inherited command and adapter. Unlike the
' other lookup loaders here, it leaves the values HTML-encoded.
Imports O.VAR.cJLIB

Public Class iCC_JAZYK : Inherits CC_JAZYK

    '------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub
    '------------------------------------------------------------------------------------------------------------------

    Public Function LoadTable() As DataTable
        strSQL = "SELECT * FROM C_JAZYK"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim jazykTable As New System.Data.DataTable

        myDao.Fill(jazykTable)
        Return jazykTable

    End Function

End Class
