' Loads only the ID_ZARADENIE and NAZOV columns of C_ZARADENIE into a new DataTable and decodes
' their HTML encoding before returning it.
Imports O.VAR.cJLIB

Public Class iCC_ZARADENIE : Inherits CC_ZARADENIE

    '------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub
    '------------------------------------------------------------------------------------------------------------------

    Public Function LoadTable() As DataTable
        ' Only two columns are selected, so callers cannot rely on any other C_ZARADENIE field
        ' being present.
        strSQL = "SELECT ID_ZARADENIE,NAZOV FROM C_ZARADENIE"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim zaradenieTable As New System.Data.DataTable

        myDao.Fill(zaradenieTable)
        O.SS.html.ConvertTableHTML_back(zaradenieTable, True)
        Return zaradenieTable
        
    End Function

End Class
