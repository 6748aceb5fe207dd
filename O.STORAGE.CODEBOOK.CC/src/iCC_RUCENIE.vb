' Fetches every C_RUCENIE row, decodes HTML in place, and returns a list of NAZOV strings.
Imports O.VAR.cJLIB

Public Class iCC_RUCENIE : Inherits CC_RUCENIE
    '------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub
    '------------------------------------------------------------------------------------------------------------------

    Public Function LoadTable() As ArrayList
        strSQL = "SELECT * FROM C_RUCENIE"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim menaTable As New System.Data.DataTable

        myDao.Fill(menaTable)
        O.SS.html.ConvertTableHTML_back(menaTable, True)


        Dim arr As New ArrayList
        For i As Integer = 0 To menaTable.Rows.Count - 1
            ' Row order from the query is discarded by the sort below.
            arr.Add(menaTable.Rows(i).Item("NAZOV").ToString)

        Next
        ' The default comparer compares strings under the current culture.
        arr.Sort()
        Return arr
    End Function
End Class
