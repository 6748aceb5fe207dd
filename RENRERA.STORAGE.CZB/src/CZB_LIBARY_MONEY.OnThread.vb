Imports System.Data.OleDb
Imports System.Threading
Imports O.VAR
Imports O.VAR.MyOleDB
Imports O.SS
Partial Public Class CZB_LIBARY_MONEY
    Inherits cMain

    ''' <summary>
    ''' Builds a count query over ZB_LIBARY_MONEY under alias a and returns its scalar result. The
    ''' con text is appended raw after WHERE, so it must be valid SQL for the provider and can name
    ''' columns as a.COLUMN. An empty string counts every row. Any failure returns 0, the same as an
    ''' empty table.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            ' strSQL and prikaz are instance state reused by every query in this class, so two
            ' calls on one object must not run at the same time, or one overwrites the other's
            ' command text.
            strSQL = " SELECT count(*) " : strSQL = strSQL & " FROM ZB_LIBARY_MONEY a " ' DALE PROSÍM NEUPRAVOVAT !!!! UPRAVTE AŽ PO GENEROVANI
            If con <> "" Then If con <> "" Then strSQL = strSQL & " WHERE " & con
            prikaz.CommandText = strSQL
            Try
                ' count(*) always yields one row, so ExecuteScalar returns a number here unless
                ' the query itself fails.
                Return CInt(prikaz.ExecuteScalar)
            Catch
                ' GoTo chyba leaves the Get without a Return, so the property yields the Integer
                ' default 0.
                Debug.Write(Err.Description) : GoTo chyba
            End Try
chyba:
        End Get
    End Property

    ''' <summary>
    ''' Fits a ThreadStart delegate. Being a background thread lets the process exit without waiting
    ''' for it. FLUSH is forced True only around the assignment, so the property setter runs in its
    ''' FLUSH mode with the cached value, and the caller's FLUSH setting is put back afterwards. The
    ''' OnThread methods below repeat this sequence for their own columns.
    ''' </summary>
    Public Sub NOMINALOnThread()
        Thread.CurrentThread.IsBackground = True
        ' FLUSH is instance state. While it is forced True, any other code using this object also
        ' reads and writes the database. If the setter throws, the restore line is skipped and
        ' FLUSH stays True.
        Dim oldFluSH = FLUSH : FLUSH = True
        NOMINAL = sNOMINAL
        FLUSH = oldFluSH
    End Sub

    Public Sub CREATOROnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        CREATOR = sCREATOR
        FLUSH = oldFluSH
    End Sub

    Public Sub DESIGNOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        DESIGN = sDESIGN
        FLUSH = oldFluSH
    End Sub

    Public Sub COUNTRYOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        COUNTRY = sCOUNTRY
        FLUSH = oldFluSH
    End Sub

    Public Sub VALIDOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        VALID = sVALID
        FLUSH = oldFluSH
    End Sub

    Public Sub CODEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        CODE = sCODE
        FLUSH = oldFluSH
    End Sub

    Public Sub AKTUAL_PRICEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        AKTUAL_PRICE = sAKTUAL_PRICE
        FLUSH = oldFluSH
    End Sub

    Public Sub PURCHASE_PRICEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        PURCHASE_PRICE = sPURCHASE_PRICE
        FLUSH = oldFluSH
    End Sub

    Public Sub NOTE1OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        NOTE1 = sNOTE1
        FLUSH = oldFluSH
    End Sub

    Public Sub NOTE2OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        NOTE2 = sNOTE2
        FLUSH = oldFluSH
    End Sub

    Public Sub NOTE3OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        NOTE3 = sNOTE3
        FLUSH = oldFluSH
    End Sub

    Public Sub NOTE4OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        NOTE4 = sNOTE4
        FLUSH = oldFluSH
    End Sub

    Public Sub ID_PERSONOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        ID_PERSON = sID_PERSON
        FLUSH = oldFluSH
    End Sub

    Public Sub RESOURCE_FILE1OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        RESOURCE_FILE1 = sRESOURCE_FILE1
        FLUSH = oldFluSH
    End Sub

    Public Sub QUALITYOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        QUALITY = sQUALITY
        FLUSH = oldFluSH
    End Sub

    Public Sub RESOURCE_FILE2OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        RESOURCE_FILE2 = sRESOURCE_FILE2
        FLUSH = oldFluSH
    End Sub

    Public Sub RESOURCE_FILE3OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        RESOURCE_FILE3 = sRESOURCE_FILE3
        FLUSH = oldFluSH
    End Sub

    Public Sub RESOURCE_FILE4OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        RESOURCE_FILE4 = sRESOURCE_FILE4
        FLUSH = oldFluSH
    End Sub

    ''' <summary>
    ''' Here the setter issues an UPDATE of COUNT_MONEY and a fresh STAMP_TICKS for the row keyed by
    ''' ID_MONEY, and sCOUNT_MONEY itself is left as it was. The setter does not catch errors, so a
    ''' failed UPDATE goes unhandled on this thread.
    ''' </summary>
    Public Sub COUNT_MONEYOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        COUNT_MONEY = sCOUNT_MONEY
        FLUSH = oldFluSH
    End Sub

    Public Sub ISPICTURE1OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        ISPICTURE1 = sISPICTURE1
        FLUSH = oldFluSH
    End Sub

    Public Sub ISPICTURE2OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        ISPICTURE2 = sISPICTURE2
        FLUSH = oldFluSH
    End Sub

    ''' <summary>
    ''' If sDATE_INCOMING holds Nothing, it reaches the Date setter as the default Date, and that
    ''' value is written rather than NULL.
    ''' </summary>
    Public Sub DATE_INCOMINGOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        DATE_INCOMING = sDATE_INCOMING
        FLUSH = oldFluSH
    End Sub

    Public Sub M_WIDTHOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        M_WIDTH = sM_WIDTH
        FLUSH = oldFluSH
    End Sub

    Public Sub M_HEIGHTOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        M_HEIGHT = sM_HEIGHT
        FLUSH = oldFluSH
    End Sub

    Public Sub M_WEIGHTOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        M_WEIGHT = sM_WEIGHT
        FLUSH = oldFluSH
    End Sub

    ''' <summary>
    ''' The raw cached text is sent, not the HTML-decoded form the getter can return. A cached
    ''' Nothing is written as NULL by the setter.
    ''' </summary>
    Public Sub M_COMPOSITIONOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        M_COMPOSITION = sM_COMPOSITION
        FLUSH = oldFluSH
    End Sub

    Public Sub SUPPLIEROnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        SUPPLIER = sSUPPLIER
        FLUSH = oldFluSH
    End Sub

    Public Sub SUPPLIER_CONTACTOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        SUPPLIER_CONTACT = sSUPPLIER_CONTACT
        FLUSH = oldFluSH
    End Sub

    Public Sub POCET_KUSOVOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        POCET_KUSOV = sPOCET_KUSOV
        FLUSH = oldFluSH
    End Sub

    Public Sub OBSERVEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        OBSERVE = sOBSERVE
        FLUSH = oldFluSH
    End Sub

    Public Sub RESERVEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        RESERVE = sRESERVE
        FLUSH = oldFluSH
    End Sub

    Public Sub STATUSOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        STATUS = sSTATUS
        FLUSH = oldFluSH
    End Sub

    Public Sub DIAMETEROnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        DIAMETER = sDIAMETER
        FLUSH = oldFluSH
    End Sub

    Public Sub SELL_DATEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        SELL_DATE = sSELL_DATE
        FLUSH = oldFluSH
    End Sub

    Public Sub SELL_PRIZEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        SELL_PRIZE = sSELL_PRIZE
        FLUSH = oldFluSH
    End Sub

    Public Sub SELL_NAMEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        SELL_NAME = sSELL_NAME
        FLUSH = oldFluSH
    End Sub

    Public Sub SELL_CONTACTOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        SELL_CONTACT = sSELL_CONTACT
        FLUSH = oldFluSH
    End Sub

    Public Sub RANKOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim oldFluSH = FLUSH : FLUSH = True
        RANK = sRANK
        FLUSH = oldFluSH
    End Sub

    ''' <summary>
    ''' Inserts a new row whose columns are copied from the row with ID_MONEY equal to sourceID.
    ''' Only ID_MONEY differs, taking destinationID instead. STAMP_TICKS is copied, not renewed. A
    ''' sourceID that matches nothing inserts zero rows and still returns True. Any database error
    ''' returns False with nothing logged.
    ''' </summary>
    Public Function COPY(sourceID As String, destinationID As String) As Boolean
        strSQL = " INSERT INTO ZB_LIBARY_MONEY(NOMINAL, CREATOR, DESIGN, COUNTRY, VALID, CODE, AKTUAL_PRICE, PURCHASE_PRICE, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RESOURCE_FILE1, QUALITY, RESOURCE_FILE2, RESOURCE_FILE3, RESOURCE_FILE4, COUNT_MONEY, ISPICTURE1, ISPICTURE2, DATE_INCOMING, M_WIDTH, M_HEIGHT, M_WEIGHT, M_COMPOSITION, SUPPLIER, SUPPLIER_CONTACT, POCET_KUSOV, OBSERVE, RESERVE, STATUS, DIAMETER, SELL_DATE, SELL_PRIZE, SELL_NAME, SELL_CONTACT, RANK, ID_MONEY)"
        ' destinationID becomes a quoted literal with each single quote doubled, so A'1 is sent as
        ' 'A''1'.
        strSQL = strSQL & " SELECT NOMINAL, CREATOR, DESIGN, COUNTRY, VALID, CODE, AKTUAL_PRICE, PURCHASE_PRICE, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RESOURCE_FILE1, QUALITY, RESOURCE_FILE2, RESOURCE_FILE3, RESOURCE_FILE4, COUNT_MONEY, ISPICTURE1, ISPICTURE2, DATE_INCOMING, M_WIDTH, M_HEIGHT, M_WEIGHT, M_COMPOSITION, SUPPLIER, SUPPLIER_CONTACT, POCET_KUSOV, OBSERVE, RESERVE, STATUS, DIAMETER, SELL_DATE, SELL_PRIZE, SELL_NAME, SELL_CONTACT, RANK, '" + Replace(destinationID, "'", "''") + "' FROM ZB_LIBARY_MONEY"
        strSQL = strSQL & "  WHERE ID_MONEY = ?"
        Try
            ' OLE DB binds by position, so the name @ID_MONEY plays no part in matching, and the
            ' one parameter fills the single ?. Clearing first drops values left by earlier
            ' commands on the shared command.
            prikaz.CommandText = strSQL : prikaz.Parameters.Clear() : prikaz.Parameters.AddWithValue("@ID_MONEY", sourceID) : prikaz.ExecuteNonQuery()
            Return True
        Catch Ex As Exception
            Return False
        Finally
            ' Clearing in Finally leaves the shared command with no parameters after both success
            ' and failure.
            prikaz.Parameters.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row for this object's ID_MONEY, which is concatenated into the text without
    ''' quotes, so its text must read as a bare literal such as a number. It returns True even when
    ''' no row matched.
    ''' </summary>
    Public Function DELETE(UseSession As Boolean) As Boolean
        strSQL = " DELETE FROM ZB_LIBARY_MONEY"
        strSQL = strSQL + " WHERE  ID_MONEY =" & ID_MONEY & ""
        prikaz.CommandText = strSQL
        Try
            prikaz.ExecuteNonQuery() : Return True
        Catch
            Debug.WriteLine(Err.Description) : Return False
        End Try
    End Function

    Public Function DELETE() As Boolean
        Return DELETE(False)
    End Function

    ''' <summary>
    ''' The parameter shadows the ID_MONEY member, so this deletes the row named by the argument and
    ''' leaves this object's own key untouched. The value is bound, not concatenated, so quotes in
    ''' it need no escaping.
    ''' </summary>
    Public Function DELETE(ID_MONEY As String) As Boolean
        strSQL = " DELETE FROM ZB_LIBARY_MONEY WHERE ID_MONEY = ?"
        prikaz.CommandText = strSQL : prikaz.Parameters.Clear() : prikaz.Parameters.AddWithValue("@ID_MONEY", ID_MONEY)
        Try
            prikaz.ExecuteNonQuery() : Return True
        Catch
            Debug.WriteLine(Err.Description) : Return False
        Finally
            prikaz.Parameters.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Removes every row in the table with no filter. A table that is already empty still returns
    ''' True, and an error returns False without being logged.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        strSQL = "DELETE FROM ZB_LIBARY_MONEY"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ADD() As Boolean
        Return ADD(False)
    End Function

End Class
