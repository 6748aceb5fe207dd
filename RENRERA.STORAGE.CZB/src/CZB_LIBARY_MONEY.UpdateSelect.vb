' Keeps one row of the ZB_LIBARY_MONEY table in Object fields and moves it to and from the
' database through the shared command prikaz and the SQL string strSQL. UPDATE binds the fields
' positionally and writes them over the row whose ID_MONEY matches the class member of that name.
' EXISTS counts rows for a given ID, and SELECTDATA loads every row through the adapter myDao into
' a DataTable. The thread helpers let DELETE, ADD and UPDATE run on a background thread. Every
' method rewrites prikaz's text and parameters, so two calls on one instance must not run at the
' same time.
Partial Public Class CZB_LIBARY_MONEY
    Inherits cMain

    ''' <summary>
    ''' Each field is typed Object so it can hold Nothing, DBNull.Value or a value of any type;
    ''' UPDATE sends Nothing as a database NULL.
    ''' </summary>
    Private sNOMINAL As Object
    Private sCREATOR As Object
    Private sDESIGN As Object
    Private sCOUNTRY As Object
    Private sVALID As Object
    Private sCODE As Object
    Private sAKTUAL_PRICE As Object
    Private sPURCHASE_PRICE As Object
    Private sNOTE1 As Object
    Private sNOTE2 As Object
    Private sNOTE3 As Object
    Private sNOTE4 As Object
    Private sSTAMP_TICKS As Object
    Private sID_PERSON As Object
    Private sRESOURCE_FILE1 As Object
    Private sQUALITY As Object
    Private sRESOURCE_FILE2 As Object
    Private sRESOURCE_FILE3 As Object
    Private sRESOURCE_FILE4 As Object
    Private sCOUNT_MONEY As Object
    Private sISPICTURE1 As Object
    Private sISPICTURE2 As Object
    Private sDATE_INCOMING As Object
    Private sM_WIDTH As Object
    Private sM_HEIGHT As Object
    Private sM_WEIGHT As Object
    Private sM_COMPOSITION As Object
    Private sSUPPLIER As Object
    Private sSUPPLIER_CONTACT As Object
    ''' <summary>
    ''' Returns True when the statement ran without an exception and False when it threw; it does
    ''' not report how many rows matched, so an unknown ID_MONEY still gives True.
    ''' </summary>
    Function UPDATE(ByVal UseSession As Boolean) As Boolean

        ' Clearing first drops parameters left on the shared command by an earlier call, which
        ' would otherwise shift every positional value.
        prikaz.Parameters.Clear()


        ' Parameter names do not follow column order (prmPre0 is NOMINAL, prm0 is CREATOR, prmPre1
        ' is VALID), so only the order of the Add calls below ties each value to its column.
        Dim prmPre0 As New OleDb.OleDbParameter
        Dim prm0 As New OleDb.OleDbParameter
        Dim prm1 As New OleDb.OleDbParameter
        Dim prm2 As New OleDb.OleDbParameter
        Dim prmPre1 As New OleDb.OleDbParameter
        Dim prm3 As New OleDb.OleDbParameter
        Dim prm4 As New OleDb.OleDbParameter
        Dim prm5 As New OleDb.OleDbParameter
        Dim prm6 As New OleDb.OleDbParameter
        Dim prm7 As New OleDb.OleDbParameter
        Dim prm8 As New OleDb.OleDbParameter
        Dim prm9 As New OleDb.OleDbParameter
        Dim prm10 As New OleDb.OleDbParameter
        Dim prm11 As New OleDb.OleDbParameter
        Dim prm12 As New OleDb.OleDbParameter
        Dim prm13 As New OleDb.OleDbParameter
        Dim prm14 As New OleDb.OleDbParameter
        Dim prm15 As New OleDb.OleDbParameter
        Dim prm16 As New OleDb.OleDbParameter
        Dim prm17 As New OleDb.OleDbParameter
        Dim prm18 As New OleDb.OleDbParameter
        Dim prm19 As New OleDb.OleDbParameter
        Dim prm20 As New OleDb.OleDbParameter
        Dim prm21 As New OleDb.OleDbParameter
        Dim prm22 As New OleDb.OleDbParameter
        Dim prm23 As New OleDb.OleDbParameter
        Dim prm24 As New OleDb.OleDbParameter
        Dim prm25 As New OleDb.OleDbParameter
        Dim prm26 As New OleDb.OleDbParameter
        Dim prm27 As New OleDb.OleDbParameter
        Dim prm28 As New OleDb.OleDbParameter
        Dim prm29 As New OleDb.OleDbParameter
        Dim prm30 As New OleDb.OleDbParameter
        Dim prm31 As New OleDb.OleDbParameter
        Dim prm32 As New OleDb.OleDbParameter
        Dim prm33 As New OleDb.OleDbParameter
        Dim prm34 As New OleDb.OleDbParameter
        Dim prm35 As New OleDb.OleDbParameter
        Dim prm36 As New OleDb.OleDbParameter
        Dim prmID As New OleDb.OleDbParameter

        strSQL = " UPDATE ZB_LIBARY_MONEY"
        ' OleDb binds "?" markers by position, not by name. The SET list has 39 markers and WHERE
        ' adds one, so exactly 40 parameters must be added in this same column order.
        strSQL += " SET  NOMINAL=?,CREATOR=?,DESIGN=?,COUNTRY=?,VALID=?,CODE=?,AKTUAL_PRICE=?,PURCHASE_PRICE=?,NOTE1=?,NOTE2=?,NOTE3=?,NOTE4=?,STAMP_TICKS=?,ID_PERSON=?,RESOURCE_FILE1=?,QUALITY=?,RESOURCE_FILE2=?,RESOURCE_FILE3=?,RESOURCE_FILE4=?,COUNT_MONEY=?,ISPICTURE1=?,ISPICTURE2=?,DATE_INCOMING=?,M_WIDTH=?,M_HEIGHT=?,M_WEIGHT=?,M_COMPOSITION=?,SUPPLIER=?,SUPPLIER_CONTACT=?,POCET_KUSOV=?,OBSERVE=?,RESERVE=?,STATUS=?,DIAMETER=?,SELL_DATE=?,SELL_PRIZE=?,SELL_NAME=?,SELL_CONTACT=?,RANK=?" & ""
        strSQL += " WHERE  ID_MONEY =?"
        prikaz.CommandText = strSQL
        ' Nothing fails both tests and is sent as DBNull.Value. DBNull.Value is itself not
        ' Nothing, so it passes through unchanged, and any other value, such as 5, is sent as it
        ' is.
        If sNOMINAL IsNot Nothing OrElse IsDBNull(sNOMINAL) Then
            prmPre0.Value = sNOMINAL
        Else
            prmPre0.Value = System.DBNull.Value
        End If
        ' Each Add must come right after its value is set and before the next column's, because
        ' the position in the collection is the only link to the matching "?".
        prikaz.Parameters.Add(prmPre0)
        If sCREATOR IsNot Nothing OrElse IsDBNull(sCREATOR) Then
            prm0.Value = sCREATOR
        Else
            prm0.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm0)
        If sDESIGN IsNot Nothing OrElse IsDBNull(sDESIGN) Then
            prm1.Value = sDESIGN
        Else
            prm1.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm1)
        If sCOUNTRY IsNot Nothing OrElse IsDBNull(sCOUNTRY) Then
            prm2.Value = sCOUNTRY
        Else
            prm2.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm2)
        ' VALID is the fifth column in the SET list, so prmPre1 is added between prm2 (COUNTRY)
        ' and prm3 (CODE) to keep the positions aligned.
        If sVALID IsNot Nothing OrElse IsDBNull(sVALID) Then
            prmPre1.Value = sVALID
        Else
            prmPre1.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prmPre1)
        If sCODE IsNot Nothing OrElse IsDBNull(sCODE) Then
            prm3.Value = sCODE
        Else
            prm3.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm3)
        If sAKTUAL_PRICE IsNot Nothing OrElse IsDBNull(sAKTUAL_PRICE) Then
            prm4.Value = sAKTUAL_PRICE
        Else
            prm4.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm4)
        If sPURCHASE_PRICE IsNot Nothing OrElse IsDBNull(sPURCHASE_PRICE) Then
            prm5.Value = sPURCHASE_PRICE
        Else
            prm5.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm5)
        If sNOTE1 IsNot Nothing OrElse IsDBNull(sNOTE1) Then
            prm6.Value = sNOTE1
        Else
            prm6.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm6)
        If sNOTE2 IsNot Nothing OrElse IsDBNull(sNOTE2) Then
            prm7.Value = sNOTE2
        Else
            prm7.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm7)
        If sNOTE3 IsNot Nothing OrElse IsDBNull(sNOTE3) Then
            prm8.Value = sNOTE3
        Else
            prm8.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm8)
        If sNOTE4 IsNot Nothing OrElse IsDBNull(sNOTE4) Then
            prm9.Value = sNOTE4
        Else
            prm9.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm9)
        If sSTAMP_TICKS IsNot Nothing OrElse IsDBNull(sSTAMP_TICKS) Then
            prm10.Value = sSTAMP_TICKS
        Else
            prm10.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm10)
        If sID_PERSON IsNot Nothing OrElse IsDBNull(sID_PERSON) Then
            prm11.Value = sID_PERSON
        Else
            prm11.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm11)
        If sRESOURCE_FILE1 IsNot Nothing OrElse IsDBNull(sRESOURCE_FILE1) Then
            prm12.Value = sRESOURCE_FILE1
        Else
            prm12.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm12)
        If sQUALITY IsNot Nothing OrElse IsDBNull(sQUALITY) Then
            prm13.Value = sQUALITY
        Else
            prm13.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm13)
        If sRESOURCE_FILE2 IsNot Nothing OrElse IsDBNull(sRESOURCE_FILE2) Then
            prm14.Value = sRESOURCE_FILE2
        Else
            prm14.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm14)
        If sRESOURCE_FILE3 IsNot Nothing OrElse IsDBNull(sRESOURCE_FILE3) Then
            prm15.Value = sRESOURCE_FILE3
        Else
            prm15.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm15)
        If sRESOURCE_FILE4 IsNot Nothing OrElse IsDBNull(sRESOURCE_FILE4) Then
            prm16.Value = sRESOURCE_FILE4
        Else
            prm16.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm16)
        If sCOUNT_MONEY IsNot Nothing OrElse IsDBNull(sCOUNT_MONEY) Then
            prm17.Value = sCOUNT_MONEY
        Else
            prm17.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm17)
        If sISPICTURE1 IsNot Nothing OrElse IsDBNull(sISPICTURE1) Then
            prm18.Value = sISPICTURE1
        Else
            prm18.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm18)
        If sISPICTURE2 IsNot Nothing OrElse IsDBNull(sISPICTURE2) Then
            prm19.Value = sISPICTURE2
        Else
            prm19.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm19)
        If sDATE_INCOMING IsNot Nothing OrElse IsDBNull(sDATE_INCOMING) Then
            prm20.Value = sDATE_INCOMING
        Else
            prm20.Value = System.DBNull.Value
        End If
        ' The type is fixed as Date for DATE_INCOMING rather than left to be inferred from
        ' whatever object the field holds, including when the value is DBNull.
        prm20.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(prm20)
        If sM_WIDTH IsNot Nothing OrElse IsDBNull(sM_WIDTH) Then
            prm21.Value = sM_WIDTH
        Else
            prm21.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm21)
        If sM_HEIGHT IsNot Nothing OrElse IsDBNull(sM_HEIGHT) Then
            prm22.Value = sM_HEIGHT
        Else
            prm22.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm22)
        If sM_WEIGHT IsNot Nothing OrElse IsDBNull(sM_WEIGHT) Then
            prm23.Value = sM_WEIGHT
        Else
            prm23.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm23)
        If sM_COMPOSITION IsNot Nothing OrElse IsDBNull(sM_COMPOSITION) Then
            prm24.Value = sM_COMPOSITION
        Else
            prm24.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm24)
        If sSUPPLIER IsNot Nothing OrElse IsDBNull(sSUPPLIER) Then
            prm25.Value = sSUPPLIER
        Else
            prm25.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm25)
        If sSUPPLIER_CONTACT IsNot Nothing OrElse IsDBNull(sSUPPLIER_CONTACT) Then
            prm26.Value = sSUPPLIER_CONTACT
        Else
            prm26.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm26)
        ' From POCET_KUSOV through RANK the same Nothing-to-NULL pattern continues for the last
        ' ten SET columns, in the order they appear in the statement.
        If sPOCET_KUSOV IsNot Nothing OrElse IsDBNull(sPOCET_KUSOV) Then
            prm27.Value = sPOCET_KUSOV
        Else
            prm27.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm27)
        If sOBSERVE IsNot Nothing OrElse IsDBNull(sOBSERVE) Then
            prm28.Value = sOBSERVE
        Else
            prm28.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm28)
        If sRESERVE IsNot Nothing OrElse IsDBNull(sRESERVE) Then
            prm29.Value = sRESERVE
        Else
            prm29.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm29)
        If sSTATUS IsNot Nothing OrElse IsDBNull(sSTATUS) Then
            prm30.Value = sSTATUS
        Else
            prm30.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm30)
        If sDIAMETER IsNot Nothing OrElse IsDBNull(sDIAMETER) Then
            prm31.Value = sDIAMETER
        Else
            prm31.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm31)
        If sSELL_DATE IsNot Nothing OrElse IsDBNull(sSELL_DATE) Then
            prm32.Value = sSELL_DATE
        Else
            prm32.Value = System.DBNull.Value
        End If
        ' SELL_DATE is the second date column and gets the same explicit Date type as
        ' DATE_INCOMING.
        prm32.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(prm32)
        If sSELL_PRIZE IsNot Nothing OrElse IsDBNull(sSELL_PRIZE) Then
            prm33.Value = sSELL_PRIZE
        Else
            prm33.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm33)
        If sSELL_NAME IsNot Nothing OrElse IsDBNull(sSELL_NAME) Then
            prm34.Value = sSELL_NAME
        Else
            prm34.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm34)
        If sSELL_CONTACT IsNot Nothing OrElse IsDBNull(sSELL_CONTACT) Then
            prm35.Value = sSELL_CONTACT
        Else
            prm35.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm35)
        If sRANK IsNot Nothing OrElse IsDBNull(sRANK) Then
            prm36.Value = sRANK
        Else
            prm36.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(prm36)
        ' The key is added last because the WHERE marker is the fortieth and final "?". It comes
        ' from the class member ID_MONEY, not from any of the s-fields.
        prmID.Value = ID_MONEY
        prikaz.Parameters.Add(prmID)
        ' The connection behind prikaz is not opened or closed here, so it must already be usable
        ' when UPDATE is called.
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False ' error
        End Try

    End Function

    ''' <summary>
    ''' The ID_MONEY parameter shadows the class member of the same name, so this checks the passed
    ''' value and leaves the stored key untouched.
    ''' </summary>
    Function EXISTS(ByVal ID_MONEY As String) As Boolean

        ' COUNT returns a single number, so ExecuteScalar below yields one value and never a row
        ' set.
        strSQL = " SELECT count(ID_MONEY) from ZB_LIBARY_MONEY"
        strSQL += " WHERE  ID_MONEY =?"
        prikaz.CommandText = strSQL
        ' Clearing after the text is set is still in time, because the parameters are only read
        ' when the command executes.
        prikaz.Parameters.Clear()
        Dim prmID As New OleDb.OleDbParameter
        prmID.Value = ID_MONEY
        prikaz.Parameters.Add(prmID)
        Try
            Dim pocet As Integer
            ' ExecuteScalar returns an Object, which is converted implicitly to Integer. A count
            ' of 1 or more gives True and 0 gives False.
            pocet = prikaz.ExecuteScalar
            If pocet > 0 Then Return True ' pokud to je vetsi nez 0 nasel zaznam
            Return False ' pokud obsahuje 0 nenasel nic
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns every row with ID_MONEY of 0 or more in ascending ID order. The columns match
    ''' UPDATE's SET list plus ID_MONEY at the end.
    ''' </summary>
    Function SELECTDATA() As DataTable
        strSQL = "SELECT NOMINAL, CREATOR, DESIGN, COUNTRY, VALID, CODE, AKTUAL_PRICE, PURCHASE_PRICE, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RESOURCE_FILE1, QUALITY, RESOURCE_FILE2, RESOURCE_FILE3, RESOURCE_FILE4, COUNT_MONEY, ISPICTURE1, ISPICTURE2, DATE_INCOMING, M_WIDTH, M_HEIGHT, M_WEIGHT, M_COMPOSITION, SUPPLIER, SUPPLIER_CONTACT, POCET_KUSOV, OBSERVE, RESERVE, STATUS, DIAMETER, SELL_DATE, SELL_PRIZE, SELL_NAME, SELL_CONTACT, RANK, ID_MONEY FROM ZB_LIBARY_MONEY"
        ' The filter keeps IDs from 0 upward, so any row with a negative ID is left out of the
        ' result.
        strSQL += "  WHERE ID_MONEY>-1"
        strSQL += "  ORDER BY ID_MONEY"
        prikaz.CommandText = strSQL
        ' The adapter reuses the same shared command, so the text set just above is what Fill
        ' executes.
        myDao.SelectCommand = prikaz
        Dim dt As New DataTable
        ' Fill adds the columns and rows to the new empty table. An empty result gives a table
        ' with its columns but no rows.
        myDao.Fill(dt)
        ' The filled table is passed to O.SS.html.ConvertTableHTML_back with True before it is
        ' returned, so callers receive it only after that step.
        O.SS.html.ConvertTableHTML_back(dt, True)
        Return dt
    End Function

    ' run on thread
    Sub DELETEOnThread() ' for Thread.Start () 
        ' A background thread does not keep the process alive once all foreground threads have
        ' ended, so a pending delete can be cut off when the application exits.
        System.Threading.Thread.CurrentThread.IsBackground = True
        DELETE()
    End Sub
    ''' <summary>
    ''' Takes no arguments, so its address fits a ThreadStart delegate. ADD's result is discarded,
    ''' and a failure shows only in whatever ADD itself reports.
    ''' </summary>
    Sub ADDOnThread() ' for Thread.Start () 
        System.Threading.Thread.CurrentThread.IsBackground = True
        ADD()
    End Sub
    ''' <summary>
    ''' Same pattern for UPDATE. Its Boolean result is dropped, so from a thread a failure is
    ''' visible only through the debug output written in its Catch block.
    ''' </summary>
    Sub UPDATEOnThread() ' for Thread.Start () 
        System.Threading.Thread.CurrentThread.IsBackground = True
        UPDATE()
    End Sub

End Class
