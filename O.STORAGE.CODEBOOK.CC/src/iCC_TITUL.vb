' Queries C_TITUL, undoes HTML encoding on the result, and turns the SKR_TITUL column into a
' sorted list of strings.
Imports O.VAR.cJLIB

Public Class iCC_TITUL : Inherits CC_TITUL

    '------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub
    '------------------------------------------------------------------------------------------------------------------

    Public Function LoadTable() As ArrayList
        strSQL = "SELECT * FROM C_TITUL"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim titulTable As New System.Data.DataTable

        myDao.Fill(titulTable)
        O.SS.html.ConvertTableHTML_back(titulTable, True)


        Dim arr As New ArrayList
        For i As Integer = 0 To titulTable.Rows.Count - 1
            ' One entry per row; null cells become empty strings, and those sort first.
            arr.Add(titulTable.Rows(i).Item("SKR_TITUL").ToString)

        Next
        ' Sorting uses the current culture through the default comparer.
        arr.Sort()
        Return arr
    End Function
End Class
