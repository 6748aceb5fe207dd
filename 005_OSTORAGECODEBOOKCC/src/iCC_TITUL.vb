Imports O.VAR.cJLIB

Public Class iCC_TITUL : Inherits CC_TITUL

    '------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub
    '------------------------------------------------------------------------------------------------------------------

    Public Function LoadTable() As ArrayList
        ' Returns the SKR_TITUL values sorted with the default string comparer. Duplicates
        ' stay, null values become empty strings, and an empty table gives an empty list.
        strSQL = "SELECT * FROM C_TITUL"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim klientTable As New System.Data.DataTable

        myDao.Fill(klientTable)
        O.SS.html.ConvertTableHTML_back(klientTable, True)


        Dim arr As New ArrayList
        For i As Integer = 0 To klientTable.Rows.Count - 1
            arr.Add(klientTable.Rows(i).Item("SKR_TITUL").ToString)

        Next
        arr.Sort()
        Return arr
    End Function
End Class
