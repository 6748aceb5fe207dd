' Loads C_MENA, decodes its HTML-encoded values, and returns just the MENO column as a sorted list
' of strings.
Imports O.VAR.cJLIB

Public Class iCC_MENA : Inherits CC_MENA

    '------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub
    '------------------------------------------------------------------------------------------------------------------

    Public Function LoadTable() As ArrayList
        strSQL = "SELECT * FROM C_MENA"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim menaTable As New System.Data.DataTable

        myDao.Fill(menaTable)
        O.SS.html.ConvertTableHTML_back(menaTable, True)


        Dim arr As New ArrayList
        For i As Integer = 0 To menaTable.Rows.Count - 1
            ' ToString turns a null cell into an empty entry, which is kept in the list.
            arr.Add(menaTable.Rows(i).Item("MENO").ToString)

        Next
        ' ArrayList.Sort uses the default comparer, so strings sort by the current culture.
        arr.Sort()
        Return arr
    End Function


End Class
