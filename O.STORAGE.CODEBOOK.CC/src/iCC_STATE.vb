' Reads the C_STATE table and moves each state's XFLAG binary column to and from disk as an image.
' DownloadFile writes the stored bytes to a file and loads an Image from that file. UpdateFile
' reads a file into bytes, decodes them into an Image first, and then stores the bytes with a
' positional parameter. Both methods reuse the inherited command, so they overwrite its text.
Imports System.Drawing
Imports O.VAR.cJLIB

Public Class iCC_STATE : Inherits CC_STATE
    '------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub
    '------------------------------------------------------------------------------------------------------------------

    Public Function LoadTable() As DataTable
        strSQL = "SELECT * FROM C_STATE"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim stateTable As New System.Data.DataTable

        myDao.Fill(stateTable)
        O.SS.html.ConvertTableHTML_back(stateTable, True)


        Return stateTable

    End Function

    Public Overloads Function DownloadFile(ByVal FileName As String, ByVal IdState As Integer) As System.Drawing.Image
        ' The old file is deleted before the query, so it is gone even when no row or data comes
        ' back.
        If System.IO.File.Exists(FileName) Then
            Kill(FileName)
        End If

        Try
            strSQL = "SELECT XFLAG FROM C_STATE WHERE ID_STATE=" & IdState.ToString
            prikaz.CommandText = strSQL


            ' ExecuteScalar returns Nothing when no row matches, which gives an early Nothing; a
            ' DBNull value fails the conversion and ends in the Catch.
            Dim data() As Byte = prikaz.ExecuteScalar
            If data Is Nothing Then Return Nothing
            Dim F As New System.IO.FileStream(FileName, IO.FileMode.Create)

            F.Write(data, 0, data.Length)
            F.Close()
            F = Nothing
            Dim Info As New System.IO.FileInfo(FileName)
            Info.LastWriteTime = Now
            ' Image.FromFile keeps the file locked until the image is disposed, so deleting the
            ' same path earlier fails while an image from it is still alive.
            Return Image.FromFile(FileName)
        Catch
            MsgBox(Err.Description)
            Return Nothing
        End Try


    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overloads Function UpdateFile(ByVal FileName As String, ByVal IdState As Integer) As System.Drawing.Image
        Dim data() As Byte
        Dim Img As System.Drawing.Image = Nothing
        strSQL = " UPDATE C_STATE"
        strSQL &= " SET  XFLAG=?"
        strSQL &= " WHERE  ID_STATE =" & IdState.ToString

        Dim fStream As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 8192)
        Dim br As New System.IO.BinaryReader(fStream)
        Try

        ' ReDim data(n) creates n+1 elements; for a 100-byte file the array holds 101 bytes, 100
        ' are read, and the parameter below is sized to 100.
        ReDim data(CInt(fStream.Length))
        br.Read(data, 0, CInt(fStream.Length))


        ' The bytes are decoded before the database is touched, so a file that is not an image
        ' throws here and leaves the row unchanged.
        Img = Image.FromStream(New System.IO.MemoryStream(data, 0, CInt(fStream.Length)))

        Finally
            ' Closing the reader also closes the file stream.
            br.Close()
        End Try

        prikaz.CommandText = strSQL
        ' Old parameters are cleared because the command is shared; OLE DB binds ? by position, so
        ' the parameter name is not used for matching.
        prikaz.Parameters.Clear()

        Dim XFLAG As New OleDb.OleDbParameter("@DATA", OleDb.OleDbType.Binary, data.Length - 1)
        XFLAG.Value = data
        prikaz.Parameters.Add(XFLAG)

        Try
            prikaz.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
        Return Img

    End Function

End Class
