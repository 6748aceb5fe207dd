' Reads and writes money records. It deletes menu-money links, loads money rows for one menu or
' for all menus, and stores or fetches images in a named binary column of ZB_LIBARY_MONEY. Image
' writes pass the bytes as one OleDb parameter, and the column name must pass IsColumnName before
' the statement runs. All queries go through the inherited prikaz, myDao and strSQL.
Imports System.Data.OleDb

Public Class iCZB_LIBARY_MONEY
    Inherits CZB.CZB_LIBARY_MONEY
    ''' <summary>
    ''' Removes only the link between one money record and one menu. The ZB_LIBARY_MONEY row itself
    ''' stays.
    ''' </summary>
    Public Sub DeleteMoney(ByVal IdMoney As Integer, ByVal IdMenu As Integer)
        prikaz.CommandText = "DELETE FROM ZB_LIBARY_MENU_MONEY WHERE ID_MONEY=" & IdMoney.ToString & " AND " & "ID_MENU=" & IdMenu.ToString
        prikaz.ExecuteNonQuery()
    End Sub
    Public Function LoadMoney(ByVal IdMenu As Integer, ByVal ShowBlank As Boolean) As DataTable
        ' An IdMenu of -1 or less means no menu filter.
        If IdMenu > -1 Then
            '-----select nema hodnotu
            strSQL = "  SELECT  * FROM"
            strSQL &= " ZB_LIBARY_MONEY A"
            strSQL &= " WHERE EXISTS"
            strSQL &= " (SELECT ID_MONEY FROM ZB_LIBARY_MENU_MONEY B"
            strSQL &= " WHERE B.ID_MONEY = A.ID_MONEY AND"
            strSQL &= " B.ID_MENU=" & IdMenu.ToString & ")"
            '----pridej i bez hodnoty nebo NULL
            If ShowBlank Then
                ' Joined with OR after the EXISTS test, so rows with a blank or NULL nominal are
                ' returned even when they aren't linked to IdMenu. Example: IdMenu 4 with
                ' ShowBlank gives every money linked to menu 4 plus every blank-nominal money.
                strSQL &= " OR LENGTH(trim(nominal))=0 OR  nominal IS NULL"
            End If
        Else
            strSQL = "SELECT * FROM ZB_LIBARY_MONEY"
            If Not ShowBlank Then
                strSQL &= " WHERE LENGTH(trim(nominal))>0"
            End If
        End If
        ' Both branches end with this ordering: RANK ascending, then NOMINAL from highest to
        ' lowest.
        strSQL &= " ORDER BY RANK,NOMINAL DESC"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim tDataTable As New DataTable
        myDao.Fill(tDataTable)
        O.SS.html.ConvertTableHTML_back(tDataTable, True)
        Return tDataTable
    End Function
    ''' <summary>
    ''' Accepts only letters, digits and underscores. For example IMG_1 passes, while IMG 1, IMG;X,
    ''' null or empty fail.
    ''' </summary>
    Private Function IsColumnName(ByVal Column As String) As Boolean
        If String.IsNullOrEmpty(Column) Then Return False
        For Each ch As Char In Column
            If Not (Char.IsLetterOrDigit(ch) OrElse ch = "_"c) Then Return False
        Next
        Return True
    End Function
    Public Function DownloadFile(ByVal FileName As String, ByVal IdMoney As Integer, ByVal Column As String) As Image
        Dim ImageBits() As Byte
        ' Any existing file at FileName is deleted before the query runs, so it is gone even when
        ' no image is found.
        If System.IO.File.Exists(FileName) Then
            Kill(FileName)
        End If
        Try
            If Not IsColumnName(Column) Then
                Return Nothing
            End If
            strSQL = "SELECT " & Column.ToUpper & " FROM ZB_LIBARY_MONEY WHERE ID_MONEY=" & IdMoney.ToString
            prikaz.CommandText = strSQL
            Dim value As Object = prikaz.ExecuteScalar
            If value Is Nothing OrElse value Is DBNull.Value Then
                Return Nothing
            End If
            ' The column value must be a byte array for this assignment to succeed. Otherwise the
            ' Catch shows the error and returns Nothing.
            ImageBits = value
            Dim fstream As New System.IO.FileStream(FileName, System.IO.FileMode.Create)
            fstream.Write(ImageBits, 0, ImageBits.Length)
            fstream.Close()
            fstream = Nothing
            Dim info As New System.IO.FileInfo(FileName)
            info.LastWriteTime = Now
            ' Image.FromFile keeps the file open as long as the returned image lives. The file
            ' can't be replaced until that image is disposed.
            Return Image.FromFile(FileName)
        Catch
            MsgBox(Err.Description)
            Return Nothing
        End Try
    End Function
    Public Function ImageToByteArray(ByVal imageIn As Image) As Byte()
        Dim ms As New System.IO.MemoryStream()
        ' Always encodes as BMP, whatever format the source image had.
        imageIn.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
        Return ms.ToArray()
    End Function
    Public Function UpdateFile(ByVal myImg As Image, ByVal IdMoney As Integer, ByVal Column As String) As Image
        Dim mydata As Byte() = ImageToByteArray(myImg)
        strSQL = " UPDATE ZB_LIBARY_MONEY"
        strSQL &= " SET  " & Column & "=?"
        strSQL &= " WHERE  ID_MONEY =" & IdMoney.ToString
        prikaz.CommandText = strSQL
        ' Earlier parameters on the shared prikaz are cleared before the single value is added.
        ' OleDb matches the ? placeholder by position, not by the @DATA name.
        prikaz.Parameters.Clear()
        Dim oledbParam As New System.Data.OleDb.OleDbParameter("@DATA", OleDbType.Binary, mydata.Length)
        '--- Sets the image bytes as the parameter value 
        oledbParam.Value = mydata
        '--- Adds the parameter to the command
        prikaz.Parameters.Add(oledbParam)
        '--preved v textu do oledbconnection
        Try
            ' When Column fails IsColumnName nothing is written, and the image is still returned.
            ' Database errors go to a message box and are not thrown.
            If IsColumnName(Column) Then
                prikaz.ExecuteNonQuery()
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
        Return myImg
    End Function
    Public Function UpdateFile(ByVal FileName As String, ByVal IdMoney As Integer, ByVal Column As String) As Byte()
        Dim newImage As Image = Nothing
        Dim oleParam As System.Data.OleDb.OleDbParameter
        '--- Opens Image file as Binary Stream 
        Dim fStream As System.IO.FileStream = New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, 8192)
        Dim reader As New System.IO.BinaryReader(fStream)
        '--- For copying image from file to the Byte Array 
        Dim imageData(fStream.Length - 1) As Byte
        '--- Updat eData Command for Updating Database 
        strSQL = " UPDATE ZB_LIBARY_MONEY"
        strSQL &= " SET  " & Column & "=?"
        strSQL &= " WHERE  ID_MONEY =" & IdMoney.ToString
        '--- Copies Data to the ByteArray 
        Try
            ' Image.FromStream rejects bytes that aren't an image. That exception isn't caught
            ' here, so the database is left untouched. Closing the reader also closes fStream.
            reader.Read(imageData, 0, fStream.Length)
            newImage = Image.FromStream(New System.IO.MemoryStream(imageData))
        Finally
            reader.Close()
        End Try
        '--- Sets the update command text 
        prikaz.CommandText = strSQL
        '--- Clears the Parameter 
        prikaz.Parameters.Clear()
        '--- Creates OledbParameter 
        oleParam = New System.Data.OleDb.OleDbParameter("@DATA", OleDbType.Binary, imageData.Length)
        '--- Sets the image bytes as the parameter value 
        oleParam.Value = imageData
        '--- Adds the parameter to the command
        prikaz.Parameters.Add(oleParam)
        '--preved v textu do oledbconnection
        Try
            If IsColumnName(Column) Then
                prikaz.ExecuteNonQuery()
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
        ' Returns the file's original bytes, not a BMP re-encoding like the one the Image overload
        ' stores.
        Return imageData
    End Function
 
End Class
