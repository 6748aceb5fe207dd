' Inserts and loads single rows of the ZB_LIBARY_MONEY table through the shared command prikaz,
' the statement text strSQL and the data adapter myDao. ADD sends the current field values as a
' new row. FILL reads back the row whose ID_MONEY equals the current ID_MONEY and stores it in the
' s-prefixed fields. Both methods overwrite prikaz's text and parameters, so one call must finish
' before the next one reuses the command. When execution or row copying throws, the error and the
' SQL text go to debug output and the method returns False instead of throwing.
Imports O.VAR.myOLEDB
Partial Public Class CZB_LIBARY_MONEY
    Inherits cMain





    ''' <summary>
    ''' Builds a 40-column INSERT and binds one positional parameter per column, in the same order
    ''' as the column list. It returns True only if ExecuteNonQuery finishes without throwing.
    ''' </summary>
    Public Function ADD(ByVal UseSession As Boolean) As Boolean
        ' The command is shared with FILL, so parameters left from an earlier call are removed
        ' first. Otherwise they would shift every position after them.
        prikaz.Parameters.Clear()
        ' OleDb placeholders are positional and matched by order alone. The Nth Parameters.Add
        ' call feeds the Nth column, so adding or moving a column means changing the column list,
        ' the question marks and the Add order together.
        strSQL = "INSERT INTO ZB_LIBARY_MONEY(NOMINAL, CREATOR, DESIGN, COUNTRY, VALID, CODE, AKTUAL_PRICE, PURCHASE_PRICE, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RESOURCE_FILE1, QUALITY, RESOURCE_FILE2, RESOURCE_FILE3, RESOURCE_FILE4, COUNT_MONEY, ISPICTURE1, ISPICTURE2, DATE_INCOMING, M_WIDTH, M_HEIGHT, M_WEIGHT, M_COMPOSITION, SUPPLIER, SUPPLIER_CONTACT, POCET_KUSOV, OBSERVE, RESERVE, STATUS, DIAMETER, SELL_DATE, SELL_PRIZE, SELL_NAME, SELL_CONTACT, RANK, ID_MONEY)"
        strSQL &= " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"

        prikaz.CommandText = strSQL
        ' The p-variable numbers do not follow column order. Only the order of the Parameters.Add
        ' calls below decides which column each value reaches.
        Dim p1 As New System.Data.OleDb.OleDbParameter
        Dim p2 As New System.Data.OleDb.OleDbParameter
        Dim p3 As New System.Data.OleDb.OleDbParameter
        Dim p4 As New System.Data.OleDb.OleDbParameter
        Dim p5 As New System.Data.OleDb.OleDbParameter
        Dim p6 As New System.Data.OleDb.OleDbParameter
        Dim p7 As New System.Data.OleDb.OleDbParameter
        Dim p8 As New System.Data.OleDb.OleDbParameter
        Dim p9 As New System.Data.OleDb.OleDbParameter
        Dim p10 As New System.Data.OleDb.OleDbParameter
        Dim p11 As New System.Data.OleDb.OleDbParameter
        Dim p12 As New System.Data.OleDb.OleDbParameter
        Dim p13 As New System.Data.OleDb.OleDbParameter
        Dim p14 As New System.Data.OleDb.OleDbParameter
        Dim p15 As New System.Data.OleDb.OleDbParameter
        Dim p16 As New System.Data.OleDb.OleDbParameter
        Dim p17 As New System.Data.OleDb.OleDbParameter
        Dim p18 As New System.Data.OleDb.OleDbParameter
        Dim p19 As New System.Data.OleDb.OleDbParameter
        Dim p20 As New System.Data.OleDb.OleDbParameter
        Dim p21 As New System.Data.OleDb.OleDbParameter
        Dim p22 As New System.Data.OleDb.OleDbParameter
        Dim p23 As New System.Data.OleDb.OleDbParameter
        Dim p24 As New System.Data.OleDb.OleDbParameter
        Dim p25 As New System.Data.OleDb.OleDbParameter
        Dim p26 As New System.Data.OleDb.OleDbParameter
        Dim p27 As New System.Data.OleDb.OleDbParameter
        Dim p29 As New System.Data.OleDb.OleDbParameter
        Dim p30 As New System.Data.OleDb.OleDbParameter
        Dim p31 As New System.Data.OleDb.OleDbParameter
        Dim p32 As New System.Data.OleDb.OleDbParameter
        Dim p28 As New System.Data.OleDb.OleDbParameter
        Dim p33 As New System.Data.OleDb.OleDbParameter
        Dim p34 As New System.Data.OleDb.OleDbParameter
        Dim p35 As New System.Data.OleDb.OleDbParameter
        Dim p36 As New System.Data.OleDb.OleDbParameter
        Dim p37 As New System.Data.OleDb.OleDbParameter
        Dim p38 As New System.Data.OleDb.OleDbParameter
        Dim p39 As New System.Data.OleDb.OleDbParameter
        Dim p40 As New System.Data.OleDb.OleDbParameter 'ID_MONEY
        ' Traced: when sNOMINAL is Nothing, Is Nothing is True and IsDBNull(Nothing) = False is
        ' True, so Not gives False and DBNull.Value is sent. Any other value, including
        ' DBNull.Value itself, makes the inner test False and is passed through unchanged. Every
        ' s-field below uses this same check.
        If Not (sNOMINAL Is Nothing AndAlso IsDBNull(sNOMINAL) = False) Then
            p1.Value = sNOMINAL
        Else
            p1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p1)
        '
        If Not (sCREATOR Is Nothing AndAlso IsDBNull(sCREATOR) = False) Then
            p2.Value = sCREATOR
        Else
            p2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p2)

        '
        If Not (sDESIGN Is Nothing AndAlso IsDBNull(sDESIGN) = False) Then
            p3.Value = sDESIGN
        Else
            p3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p3)

        '
        If Not (sCOUNTRY Is Nothing AndAlso IsDBNull(sCOUNTRY) = False) Then
            p4.Value = sCOUNTRY
        Else
            p4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p4)


        '
        If Not (sVALID Is Nothing AndAlso IsDBNull(sVALID) = False) Then
            p5.Value = sVALID
        Else
            p5.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p5)


        '
        If Not (sCODE Is Nothing AndAlso IsDBNull(sCODE) = False) Then
            p6.Value = sCODE
        Else
            p6.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p6)

        '
        If Not (sAKTUAL_PRICE Is Nothing AndAlso IsDBNull(sAKTUAL_PRICE) = False) Then
            p7.Value = sAKTUAL_PRICE
        Else
            p7.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p7)

        '
        If Not (sPURCHASE_PRICE Is Nothing AndAlso IsDBNull(sPURCHASE_PRICE) = False) Then
            ' PURCHASE_PRICE is the eighth column. It is bound with p24, but because it is added
            ' after p7 and before p8 it lands in position 8.
            p24.Value = sPURCHASE_PRICE
        Else
            p24.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p24)

        '
        If Not (sNOTE1 Is Nothing AndAlso IsDBNull(sNOTE1) = False) Then
            p8.Value = sNOTE1
        Else
            p8.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p8)


        '
        If Not (sNOTE2 Is Nothing AndAlso IsDBNull(sNOTE2) = False) Then
            p9.Value = sNOTE2
        Else
            p9.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p9)

        '
        If Not (sNOTE3 Is Nothing AndAlso IsDBNull(sNOTE3) = False) Then
            p10.Value = sNOTE3
        Else
            p10.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p10)

        '
        If Not (sNOTE4 Is Nothing AndAlso IsDBNull(sNOTE4) = False) Then
            p11.Value = sNOTE4
        Else
            p11.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p11)

        '
        If Not (sSTAMP_TICKS Is Nothing AndAlso IsDBNull(sSTAMP_TICKS) = False) Then
            p12.Value = sSTAMP_TICKS
        Else
            p12.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p12)

        '
        If Not (sID_PERSON Is Nothing AndAlso IsDBNull(sID_PERSON) = False) Then
            p13.Value = sID_PERSON
        Else
            p13.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p13)

        '
        If Not (sRESOURCE_FILE1 Is Nothing AndAlso IsDBNull(sRESOURCE_FILE1) = False) Then
            p14.Value = sRESOURCE_FILE1
        Else
            p14.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p14)

        '
        If Not (sQUALITY Is Nothing AndAlso IsDBNull(sQUALITY) = False) Then
            p15.Value = sQUALITY
        Else
            p15.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p15)
        '
        If Not (sRESOURCE_FILE2 Is Nothing AndAlso IsDBNull(sRESOURCE_FILE2) = False) Then
            p16.Value = sRESOURCE_FILE2
        Else
            p16.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p16)
        '
        If Not (sRESOURCE_FILE3 Is Nothing AndAlso IsDBNull(sRESOURCE_FILE3) = False) Then
            p17.Value = sRESOURCE_FILE3
        Else
            p17.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p17)
        '
        If Not (sRESOURCE_FILE4 Is Nothing AndAlso IsDBNull(sRESOURCE_FILE4) = False) Then
            p18.Value = sRESOURCE_FILE4
        Else
            p18.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p18)
        '
        If Not (sCOUNT_MONEY Is Nothing AndAlso IsDBNull(sCOUNT_MONEY) = False) Then
            p19.Value = sCOUNT_MONEY
        Else
            p19.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p19)
        '
        If Not (sISPICTURE1 Is Nothing AndAlso IsDBNull(sISPICTURE1) = False) Then
            p20.Value = sISPICTURE1
        Else
            p20.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p20)
        '
        If Not (sISPICTURE2 Is Nothing AndAlso IsDBNull(sISPICTURE2) = False) Then
            p21.Value = sISPICTURE2
        Else
            p21.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p21)

        '
        p22.Value = DATE_INCOMING
        p22.OleDbType = System.Data.OleDb.OleDbType.Date
        prikaz.Parameters.Add(p22)

        '
        p23.Value = M_WIDTH

        prikaz.Parameters.Add(p23)

        '
        p29.Value = M_HEIGHT

        prikaz.Parameters.Add(p29)

        '
        p30.Value = M_WEIGHT

        prikaz.Parameters.Add(p30)

        '
        If Not (sM_COMPOSITION Is Nothing AndAlso IsDBNull(sM_COMPOSITION) = False) Then
            p31.Value = sM_COMPOSITION
        Else
            p31.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p31)
        '
        If Not (sSUPPLIER Is Nothing AndAlso IsDBNull(sSUPPLIER) = False) Then
            p32.Value = sSUPPLIER
        Else
            p32.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p32)
        '
        If Not (sSUPPLIER_CONTACT Is Nothing AndAlso IsDBNull(sSUPPLIER_CONTACT) = False) Then
            ' SUPPLIER_CONTACT is bound with p28 but added after p32, which puts it in position 29
            ' to match its column.
            p28.Value = sSUPPLIER_CONTACT
        Else
            p28.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p28)
        '
        If Not (sPOCET_KUSOV Is Nothing AndAlso IsDBNull(sPOCET_KUSOV) = False) Then
            p33.Value = sPOCET_KUSOV
        Else
            p33.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p33)
        '
        If Not (sOBSERVE Is Nothing AndAlso IsDBNull(sOBSERVE) = False) Then
            p34.Value = sOBSERVE
        Else
            p34.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p34)
        '
        If Not (sRESERVE Is Nothing AndAlso IsDBNull(sRESERVE) = False) Then
            p35.Value = sRESERVE
        Else
            p35.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p35)
        '
        If Not (sSTATUS Is Nothing AndAlso IsDBNull(sSTATUS) = False) Then
            p36.Value = sSTATUS
        Else
            p36.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p36)

        '
        p37.Value = DIAMETER

        prikaz.Parameters.Add(p37)

        '
        p25.Value = SELL_DATE
        ' SELL_DATE gets the same explicit Date type as DATE_INCOMING.
        p25.OleDbType = System.Data.OleDb.OleDbType.Date
        prikaz.Parameters.Add(p25)

        '
        p26.Value = SELL_PRIZE
        prikaz.Parameters.Add(p26)

        '
        If Not (sSELL_NAME Is Nothing AndAlso IsDBNull(sSELL_NAME) = False) Then
            p27.Value = sSELL_NAME
        Else
            p27.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p27)
        '
        If Not (sSELL_CONTACT Is Nothing AndAlso IsDBNull(sSELL_CONTACT) = False) Then
            p38.Value = sSELL_CONTACT
        Else
            p38.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p38)
        '
        If Not (sRANK Is Nothing AndAlso IsDBNull(sRANK) = False) Then
            p39.Value = sRANK
        Else
            p39.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(p39)

        ' ID_MONEY is the last column and the last Add, and its value comes from the object rather
        ' than being produced here. FILL later looks rows up by this same ID_MONEY.
        p40.Value = ID_MONEY
        prikaz.Parameters.Add(p40)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the row matching ID_MONEY into the s-prefixed fields through myDao. A True result
    ''' means no exception occurred while copying, not that a row was found.
    ''' </summary>
    Public Function FILL() As Boolean


        strSQL = " SELECT NOMINAL, CREATOR, DESIGN, COUNTRY, VALID, CODE, AKTUAL_PRICE, PURCHASE_PRICE, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RESOURCE_FILE1, QUALITY, RESOURCE_FILE2, RESOURCE_FILE3, RESOURCE_FILE4, COUNT_MONEY, ISPICTURE1, ISPICTURE2, DATE_INCOMING, M_WIDTH, M_HEIGHT, M_WEIGHT, M_COMPOSITION, SUPPLIER, SUPPLIER_CONTACT, POCET_KUSOV, OBSERVE, RESERVE, STATUS, DIAMETER, SELL_DATE, SELL_PRIZE, SELL_NAME, SELL_CONTACT, RANK, ID_MONEY FROM ZB_LIBARY_MONEY"
        prikaz.CommandText = strSQL
        ' The WHERE clause is appended after the first CommandText assignment. The second
        ' assignment is the one that makes the executed query filter by ID_MONEY.
        strSQL &= " WHERE "
        strSQL &= " ID_MONEY = ?"

        prikaz.CommandText = strSQL
        ' Clearing removes ADD's 40 parameters so that exactly one value fills the single
        ' placeholder.
        prikaz.Parameters.Clear()
        Dim pId As New System.Data.OleDb.OleDbParameter
        pId.Value = ID_MONEY
        prikaz.Parameters.Add(pId)
        ' The adapter runs prikaz as its select command, so the text and parameter set just above
        ' are what Fill executes.
        myDao.SelectCommand = prikaz


        Dim nTable As New DataTable
        ' Fill is outside the Try. A database error here reaches the caller as an exception
        ' instead of a False result.
        myDao.Fill(nTable)

        Try
            Dim i As Integer
            ' Each row overwrites every field in turn. With zero rows the loop runs from 0 to -1,
            ' no iterations happen, the fields keep their earlier values and the method still
            ' returns True. With two rows sharing one ID_MONEY, the second row's values are the
            ' ones kept.
            For i = 0 To nTable.Rows.Count - 1
                ' Column values, including DBNull.Value for empty columns, are assigned with no
                ' check. If an assignment throws, the Catch returns False and the fields set
                ' before it stay overwritten.
                sNOMINAL = nTable.Rows(i).Item("NOMINAL")
                sCREATOR = nTable.Rows(i).Item("CREATOR")
                sDESIGN = nTable.Rows(i).Item("DESIGN")
                sCOUNTRY = nTable.Rows(i).Item("COUNTRY")
                sVALID = nTable.Rows(i).Item("VALID")
                sCODE = nTable.Rows(i).Item("CODE")
                sAKTUAL_PRICE = nTable.Rows(i).Item("AKTUAL_PRICE")
                sPURCHASE_PRICE = nTable.Rows(i).Item("PURCHASE_PRICE")
                sNOTE1 = nTable.Rows(i).Item("NOTE1")
                sNOTE2 = nTable.Rows(i).Item("NOTE2")
                sNOTE3 = nTable.Rows(i).Item("NOTE3")
                sNOTE4 = nTable.Rows(i).Item("NOTE4")
                sSTAMP_TICKS = nTable.Rows(i).Item("STAMP_TICKS")
                sID_PERSON = nTable.Rows(i).Item("ID_PERSON")
                sRESOURCE_FILE1 = nTable.Rows(i).Item("RESOURCE_FILE1")
                sQUALITY = nTable.Rows(i).Item("QUALITY")
                sRESOURCE_FILE2 = nTable.Rows(i).Item("RESOURCE_FILE2")
                sRESOURCE_FILE3 = nTable.Rows(i).Item("RESOURCE_FILE3")
                sRESOURCE_FILE4 = nTable.Rows(i).Item("RESOURCE_FILE4")
                sCOUNT_MONEY = nTable.Rows(i).Item("COUNT_MONEY")
                sISPICTURE1 = nTable.Rows(i).Item("ISPICTURE1")
                sISPICTURE2 = nTable.Rows(i).Item("ISPICTURE2")
                ' The date and measurement columns, DIAMETER, SELL_DATE and SELL_PRIZE are stored
                ' in s-prefixed fields. ADD instead reads DATE_INCOMING, M_WIDTH, M_HEIGHT,
                ' M_WEIGHT, DIAMETER, SELL_DATE and SELL_PRIZE without the prefix.
                sDATE_INCOMING = nTable.Rows(i).Item("DATE_INCOMING")
                sM_WIDTH = nTable.Rows(i).Item("M_WIDTH")
                sM_HEIGHT = nTable.Rows(i).Item("M_HEIGHT")
                sM_WEIGHT = nTable.Rows(i).Item("M_WEIGHT")
                sM_COMPOSITION = nTable.Rows(i).Item("M_COMPOSITION")
                sSUPPLIER = nTable.Rows(i).Item("SUPPLIER")
                sSUPPLIER_CONTACT = nTable.Rows(i).Item("SUPPLIER_CONTACT")
                sPOCET_KUSOV = nTable.Rows(i).Item("POCET_KUSOV")
                sOBSERVE = nTable.Rows(i).Item("OBSERVE")
                sRESERVE = nTable.Rows(i).Item("RESERVE")
                sSTATUS = nTable.Rows(i).Item("STATUS")
                sDIAMETER = nTable.Rows(i).Item("DIAMETER")
                sSELL_DATE = nTable.Rows(i).Item("SELL_DATE")
                sSELL_PRIZE = nTable.Rows(i).Item("SELL_PRIZE")
                sSELL_NAME = nTable.Rows(i).Item("SELL_NAME")
                sSELL_CONTACT = nTable.Rows(i).Item("SELL_CONTACT")
                ' ID_MONEY is selected but never copied back, so it keeps the value used as the
                ' lookup key.
                sRANK = nTable.Rows(i).Item("RANK")
            Next

            Return True
        Catch

            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' The parameterless form passes False to the UPDATE overload that takes a Boolean and returns
    ''' that overload's result unchanged.
    ''' </summary>
    Public Function UPDATE() As Boolean
        Return UPDATE(False)
    End Function

#Region "  PROPERTY"

#End Region

End Class
