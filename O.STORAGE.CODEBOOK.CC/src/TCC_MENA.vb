' Keeps a shared in-memory DataTable of C_MENA rows in step with the database. Each change is
' applied to the cached table on the calling thread, while the matching database work runs on a
' new, named background thread. LoadTable fills or reads that cache, and the lookup helpers find
' rows by their MENO value. The setters TMESIAC, TDEN and TID_PERSON write the cached row before
' starting their thread. Because tTable and arr_N_ALL are Shared, every instance reads and changes
' the same cache.
Imports System.Threading
Imports O.VAR.Util.Str
Imports O.SS.html

Public Class TCC_MENA : Inherits CC_MENA
    ''' <summary>
    ''' Shared by all instances; it holds C_MENA rows once LoadTable(True) has filled it.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Scratch row built by FillArrrayRow, with its four entries in the order MESIAC, DEN, MENO,
    ''' ID_PERSON.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList

    Public Sub New(ByVal x_MENO As String)
        Me.MENO = x_MENO
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub


#Region "ADD_DELETE_UPDTAE"
    Public Sub TADD()
        ' The row goes into the cache first, then the database insert runs on its own thread; for
        ' MENO 5 the thread is named TADD5.
        AddRow()
        Dim tmpTread As New System.Threading.Thread(AddressOf ADDOnThread)
        tmpTread.Name = "TADD" + MENO.ToString
        tmpTread.Start()
    End Sub

    Public Sub TDELETE()
        DeleteLocalTable(MENO)
        Dim tmpTread As New System.Threading.Thread(AddressOf DELETEOnThread)
        tmpTread.Name = "TDELETE" + MENO.ToString
        tmpTread.Start()
    End Sub
    Public Sub TUPDATE()
        ' Unlike TADD and TDELETE, the background thread starts before the cached row is
        ' rewritten.
        Dim tmpTread As New System.Threading.Thread(AddressOf UPDATEOnThread)
        tmpTread.Name = "TUPDATE" + MENO.ToString
        tmpTread.Start()
        UpdateRow()
    End Sub

#End Region


#Region "prace s dataTable"

    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        if Not refresh Then
            Return tTable
        end if
        strSQL = "SELECT * FROM C_MENA"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' Clearing first makes a refresh replace the cache rather than append to it.
        tTable.Clear()
        myDao.Fill(tTable)
        ConvertTableHTML_back(tTable, True)
        Return tTable
    End Function

    Public Function LoadTable(ByVal xMENO As Integer, ByVal refresh As Boolean) As DataTable
        Dim aTable As New DataTable
        if refresh
            strSQL = "SELECT * FROM C_MENA  WHERE MENO = " & xMENO.ToString
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz

            myDao.Fill(aTable)
            ConvertTableHTML_back(aTable, True)

            ' Fetched rows are appended to the shared cache without removing older copies, which
            ' is why UpdateLocalTable deletes the cached row before calling this.
            For i As Integer = 0 To aTable.Rows.Count - 1
                Dim rowX = aTable.Rows(i)
                tTable.ImportRow(rowX)
            Next
            Return aTable
        Else
            ' Clone copies only the schema, so the result holds just the cached rows whose MENO
            ' equals xMENO, or no rows at all.
            aTable = tTable.Clone
            For i As Integer = 0 To tTable.Rows.Count - 1
              if Convert.ToInt32(tTable.Rows(i).Item("MENO")) = xMENO 
                    Dim rowX = tTable.Rows(i)
                    aTable.ImportRow(rowX)
                End If
            Next
            Return aTable  
        End If
       
    End Function

    Private Function DeleteLocalTable(ByVal xMENO As Integer) As Boolean
        for i As Integer = 0 to tTable.Rows.Count-1
           if Convert.ToInt32(tTable.Rows(i).Item("MENO")) = xMENO 
                ' Only the first match is removed, and the function returns True whether or not a
                ' row was found.
                tTable.Rows.RemoveAt(i)
                exit for
           end if
        Next
        Return True
    End Function

    Public Function UpdateLocalTable(ByVal xMENO As Integer) As Boolean
        DeleteLocalTable(xMENO)
        LoadTable(xMENO,True) 
        Return True
    End Function

    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        For i As Integer = 0 To tTable.Rows.Count - 1
            ' Row is compared with the MENO column, not used as a row index; only the first
            ' matching row changes, and nothing happens if no row matches.
            If tTable.Rows(i).Item("MENO") = Row Then
                tTable.Rows(i).Item(Column) = Value
                Exit For
            End If
        Next
    End Sub


    Public Sub AddRow()
        ' Values are passed by position, so tTable's columns must run MESIAC, DEN, MENO,
        ' ID_PERSON.
        tTable.Rows.Add(MESIAC, DEN, MENO, ID_PERSON)
    End Sub

    Public Sub UpdateRow()
        FillArrrayRow()
        Dim rowIndex As Integer = FindRowIndex()
        If rowIndex < 0 Then Return
        ' Column i takes arr_N_ALL(i), so this relies on the same four-column order that AddRow
        ' uses.
        For i As Integer = 0 To tTable.Columns.Count - 1
            tTable.Rows(rowIndex).Item(tTable.Columns.Item(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub

    ''' <summary>
    ''' With no matching row the function returns -1.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        For i As Integer = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("MENO") = MENO Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(Me.MESIAC)
        arr_N_ALL.Add(Me.DEN)
        arr_N_ALL.Add(Me.MENO)
        arr_N_ALL.Add(Me.ID_PERSON)
    End Sub

#End Region


    Public Overloads Sub TMESIAC(ByVal MESIAC As Integer)
        ' FLUSH is held False while the property and cached row change, then set back to its
        ' earlier value before the thread starts; TDEN and TID_PERSON follow the same steps.
        Dim f_flush As Boolean = FLUSH
        FLUSH = False
        Me.MESIAC = MESIAC
        UpdateDataTable(MENO, "MESIAC", MESIAC)
        Dim tmpTread As New System.Threading.Thread(AddressOf MESIACOnThread)
        tmpTread.Name = "TMESIAC" + MENO.ToString
        FLUSH = f_flush
        tmpTread.Start()
    End Sub

    Public Overloads Sub TDEN(ByVal DEN As Integer)
        Dim f_flush As Boolean = FLUSH
        FLUSH = False
        Me.DEN = DEN
        UpdateDataTable(MENO, "DEN", DEN)
        Dim tmpTread As New System.Threading.Thread(AddressOf DENOnThread)
        tmpTread.Name = "TDEN" + MENO.ToString
        FLUSH = f_flush
        tmpTread.Start()
    End Sub

    Public Overloads Sub TID_PERSON(ByVal ID_PERSON As Integer)
        Dim f_flush As Boolean = FLUSH
        FLUSH = False
        Me.ID_PERSON = ID_PERSON
        UpdateDataTable(MENO, "ID_PERSON", ID_PERSON)
        Dim tmpTread As New System.Threading.Thread(AddressOf ID_PERSONOnThread)
        tmpTread.Name = "TID_PERSON" + MENO.ToString
        FLUSH = f_flush
        tmpTread.Start()
    End Sub        

End Class
