Imports System.IO
Imports O.STORAGE.CODEBOOK.CC
Imports O.STORAGE.CORE.CCORE
Imports Xunit

''' <summary>
''' The jobs of 013, 005 and 012 that work on the local data files (Offline): the SQL console with its
''' history, the audit lists, grid layouts, country flags, and O.PRINT's table export and RTF fill. Each test makes its own
''' rows, tables and files and removes them.
''' </summary>
Public Class StorageJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Mode and DesignMode are shared, so the constructor changes them and Dispose puts these saved
    ''' values back after each test.
    ''' </summary>
    Private ReadOnly mode As O.VAR.eMode = O.VAR.SharedVariables.Mode
    Private ReadOnly design As Boolean = O.VAR.SharedVariables.DesignMode
    ''' <summary>
    ''' Each test instance gets its own GUID-named temp folder, which Dispose deletes with
    ''' everything in it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "stj" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        ' In Offline mode the storage classes below work on the local data file.
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
        O.VAR.SharedVariables.DesignMode = False
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        O.VAR.SharedVariables.Mode = mode
        O.VAR.SharedVariables.DesignMode = design
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub SqlConsoleExecutesLoadsEncryptsAndDecryptsAndKeepsHistory()
        Dim t As New CMETA_TEXT
        ' The new row takes the ID after the current maximum, so it can't clash with an existing
        ' row.
        t.ID_TEXT = t.maxID_TEXT + 1
        t.TEXTNAME = "Jana"
        t.TEXTCONTROL = "lblMeno"
        Assert.True(t.ADD())
        Dim db As New iCDBMS
        Assert.True(db.Execute("UPDATE META_TEXT SET TEXTFORM='frmOsoba' WHERE ID_TEXT=" & t.ID_TEXT))
        Dim sql As String = "SELECT ID_TEXT, TEXTNAME, TEXTCONTROL, TEXTFORM FROM META_TEXT WHERE ID_TEXT=" & t.ID_TEXT
        Dim plain As DataTable = db.LoadTable(sql, False)
        Assert.Equal("frmOsoba", plain.Rows(0)("TEXTFORM"))

        ' The last argument picks the direction. False writes the rows back encrypted, which makes
        ' the stored TEXTNAME and TEXTFORM start with "*". True, used below, restores them.
        Assert.True(db.DecryptTable(plain, "META_TEXT", "ID_TEXT", False))
        Dim raw As DataTable = db.LoadTable(sql, False)
        Assert.StartsWith("*", CStr(raw.Rows(0)("TEXTNAME")))
        Assert.StartsWith("*", CStr(raw.Rows(0)("TEXTFORM")))
        ' True as LoadTable's second argument decrypts while loading and leaves the stored values
        ' encrypted.
        Assert.Equal("Jana", db.LoadTable(sql, True).Rows(0)("TEXTNAME"))
        Assert.True(db.DecryptTable(raw, "META_TEXT", "ID_TEXT", True))
        ' After the second DecryptTable the stored values are plain again.
        Assert.Equal("lblMeno", db.LoadTable(sql, False).Rows(0)("TEXTCONTROL"))

        Dim h As New CMETA_OBJECT_SQL_HISTORY
        h.ID_SQL = h.maxID_SQL + 1
        h.XDATE = Date.Now
        h.XSQL = sql
        h.POZN1 = "S"
        Assert.True(h.ADD())
        ' SELECTDATA returns the whole history; Select narrows it to this test's row.
        Dim hist As DataRow() = h.SELECTDATA().Select("ID_SQL=" & h.ID_SQL)
        Assert.Equal(sql, hist(0)("XSQL"))
        Assert.Equal("S", hist(0)("POZN1"))
        Assert.True(h.DELETE())
        Assert.True(t.DELETE())
    End Sub

    Private Shared Function AddAudit(ByVal obj As String, ByVal ident As String, ByVal value As Integer, ByVal osoba As Integer) As Integer
        Dim a As New CMETA_AUDIT
        a.ID_AUDIT = a.maxID_AUDIT + 1
        a.METAOBJECT = obj
        a.IDENTIFIKATOR = ident
        a.METAVALUE = value
        a.ID_OSOBA = osoba
        a.METADESCRIPTION = "zmena " & value
        Assert.True(a.ADD())
        Return a.ID_AUDIT
    End Function

    <Fact>
    Public Sub AuditListsByObjectAndValueAndByPerson()
        Dim ident As String = "K" & Guid.NewGuid.ToString("N").Substring(0, 10)
        ' Both the person ID and the identifier are random because the lists below return every
        ' matching row in the shared file, not only this test's rows.
        Dim osoba As Integer = New Random().Next(100000, 900000)
        Dim a1 As Integer = AddAudit("OSOBA", ident, 1, osoba)
        Dim a2 As Integer = AddAudit("OSOBA", ident, 2, osoba)
        ' a2 differs from a1 only in value, while a3 differs in object and person. So the by-value
        ' list must hold a1 alone, and the person list a1 and a2, in that order.
        Dim a3 As Integer = AddAudit("FIRMA", ident, 1, osoba + 1)
        Dim byValue As DataTable = New iCMETA_AUDIT().LoadMetaAudit("OSOBA", ident, 1)
        Assert.Equal({a1}, byValue.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID_AUDIT"))).ToArray())
        Assert.Equal("zmena 1", byValue.Rows(0)("METADESCRIPTION"))
        Dim byPerson As DataTable = New iCMETA_AUDIT().LoadMetaAuditOsoba(osoba)
        Assert.Equal({a1, a2}, byPerson.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID_AUDIT"))).ToArray())
        For Each id As Integer In {a1, a2, a3}
            ' Each audit row is loaded by its ID given as text, then deleted.
            Assert.True(New CMETA_AUDIT(CStr(id)).DELETE())
        Next
    End Sub

    <Fact>
    Public Sub CountryFlagIsSavedAndLoadedAsAnImage()
        Dim png As String = Path.Combine(dir, "flag.png")
        ' A 6x4 image with one red pixel at (1,2) lets the round trip be checked by size and by
        ' that pixel. PNG keeps the pixel exact.
        Using bmp As New Bitmap(6, 4)
            bmp.SetPixel(1, 2, Color.Red)
            bmp.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim s As New CC_STATE
        s.ID_STATE = s.maxID_STATE + 1
        s.XSTATE = "Slovensko"
        s.MARK = "SK"
        Assert.True(s.ADD())
        Dim st As New iCC_STATE
        ' UpdateFile stores the picture for this state and returns it as an Image, which Using
        ' disposes.
        Using img As Image = st.UpdateFile(png, CInt(s.ID_STATE))
            Assert.Equal(6, img.Width)
        End Using
        Dim back As String = Path.Combine(dir, "back.png")
        ' DownloadFile writes the stored bytes to back.png and returns the image read from them.
        Using img As Image = st.DownloadFile(back, CInt(s.ID_STATE))
            Assert.Equal(New Size(6, 4), img.Size)
            Assert.Equal(Color.Red.ToArgb(), CType(img, Bitmap).GetPixel(1, 2).ToArgb())
        End Using
        Assert.True(s.DELETE())
    End Sub

    <Fact>
    Public Sub PrintUtilsSaveTablesIntoTheLocalFile()
        ' A random table name keeps runs apart. The Finally block drops the table even when an
        ' assertion fails.
        Dim name As String = "T_PRINT_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim tbl As New DataTable
        tbl.Columns.Add("ID_OSOBA", GetType(Integer))
        tbl.Columns.Add("MENO", GetType(String))
        tbl.Columns.Add("SUMA", GetType(Double))
        ' The apostrophe in this name must survive the quoting of the insert.
        tbl.Rows.Add(5, "O'Neil", 2.5)
        tbl.Rows.Add(6, "Jana", 10.25)
        Dim u As New O.PRINT.Utils(O.PRINT.Utils.eAction.RTF)
        Dim db As New iCDBMS
        Try
            ' SaveTable creates the local table and copies both rows into it.
            Assert.True(u.SaveTable(tbl, name, True, True))
            Dim all As DataTable = db.LoadTable("SELECT ID_OSOBA, MENO, SUMA FROM " & name & " ORDER BY ID_OSOBA", False)
            Assert.Equal(2, all.Rows.Count)
            Assert.Equal("O'Neil", all.Rows(0)("MENO"))
            Assert.Equal(10.25, CDbl(all.Rows(1)("SUMA")))
            ' With key column ID_OSOBA and value "6", afterwards the table holds only the row
            ' whose ID is 6.
            Assert.True(u.SaveTableMDB(tbl, name, "ID_OSOBA", "6", False, True, True))
            Dim one As DataTable = db.LoadTable("SELECT MENO FROM " & name, False)
            Assert.Equal({"Jana"}, one.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        Finally
            db.Execute("DROP TABLE " & name)
        End Try
    End Sub

    <Fact>
    Public Sub ReplaceRtfValuesFillsTheTemplateCopy()
        Dim rtf As String = Path.Combine(dir, "zmluva.rtf")
        ' (%X1_name%) placeholders take columns of the first table's chosen row, and (%X2_name%)
        ' placeholders take columns of the second table.
        File.WriteAllText(rtf, "{\rtf1 (%X1_MENO%) (%X1_PRIEZVISKO%), id (%X1_ID_OSOBA%), suma (%X2_SUMA%)\par}")
        Dim osoby As New DataTable
        osoby.Columns.Add("ID_OSOBA", GetType(Integer))
        osoby.Columns.Add("MENO", GetType(String))
        osoby.Columns.Add("PRIEZVISKO", GetType(String))
        osoby.Rows.Add(4, "Peter", "Novak")
        osoby.Rows.Add(5, "Jana", "Kovacova")
        Dim platby As New DataTable
        platby.Columns.Add("SUMA", GetType(Double))
        platby.Rows.Add(2.5)
        Dim shown As String = "", who As String = "", idOsoba As Integer
        ' Key "5" picks the second osoby row. who, idOsoba and shown come back through ByRef.
        Dim out As String = New O.PRINT.Utils(O.PRINT.Utils.eAction.RTF).ReplaceRtfValues(rtf, "OSOBA", osoby, "5", shown, who, idOsoba, platby)
        ' The filled text goes to a copy named with _tmp beside the template, and the template
        ' stays as it was.
        Assert.Equal(Path.Combine(dir, "zmluva_tmp.rtf"), out)
        ' SUMA 2.5 is written as "2" in the filled copy. who holds the surname before the first
        ' name.
        Assert.Contains("Jana Kovacova, id 5, suma 2\par}", File.ReadAllText(out))
        Assert.Equal("Kovacova Jana", who)
        Assert.Equal(5, idOsoba)
        ' shown still lists the X2 placeholder.
        Assert.Contains("(%X2_SUMA%)", shown)
        Assert.Equal("{\rtf1 (%X1_MENO%) (%X1_PRIEZVISKO%), id (%X1_ID_OSOBA%), suma (%X2_SUMA%)\par}", File.ReadAllText(rtf))
        ' Asking for 2 appends two empty rows to a new table, whose MENO reads "" there.
        Dim padded As DataTable = New O.PRINT.Utils(O.PRINT.Utils.eAction.RTF).PridajPrazdneZaznamy(osoby, 2)
        Assert.Equal({"Peter", "Jana", "", ""}, padded.Rows.Cast(Of DataRow).Select(Function(r) r("MENO").ToString).ToArray())
        Assert.Equal("Peter", osoby.Rows(0)("MENO")) ' the caller's table stays as it was
    End Sub

    Private Shared Sub AddColumn(ByVal form As String, ByVal col As String, ByVal order As Integer, ByVal caption As String, ByVal red As Object)
        Dim c As New CMETA_OBJECT_DATAGRID
        c.ID_META_DATAGRID = c.maxID_META_DATAGRID + 1
        c.NAMEFORM = form
        c.NAMEDATAGRID = "epOgrid1"
        c.NAMEGRIDCOLUMN = col
        ' Person 7 is the one LoadColumns and FindColumn ask for below; asking for person 8 finds
        ' nothing.
        c.ID_PERSON = 7
        c.COLORDER = order
        c.METAHEADERTEXT = caption
        c.METAHEADERTEXT_ENG = caption & " (en)"
        ' Without a red value no colour is stored, and LoadColumns reports Color.Empty for that
        ' column.
        If red IsNot Nothing Then
            c.R = red
            c.G = 0
            c.B = 0
        End If
        Assert.True(c.ADD())
    End Sub

    ''' <summary>A user's grid layout. (Offline, LoadColumns encrypts the names it looks for; encryption is off here.)</summary>
    <Fact>
    Public Sub GridLayoutLoadsColumnsInOrderAndFindsAColumn()
        ' With encryption off, the names stored plain match the ones LoadColumns looks for. The
        ' Finally block turns encryption back on.
        O.SS.SharedVariables.UseEncryption = False
        Dim form As String = "frm" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The columns are added against their COLORDER, so the result shows that LoadColumns sorts
        ' by order and not by insertion.
        AddColumn(form, "PRIEZVISKO", 2, "Priezvisko", Nothing)
        AddColumn(form, "MENO", 1, "Meno", 255)
        Dim g As New iCMETA_OBJECT_DATAGRID
        Dim aName, aStatus, aFrozen, aCaption, aProperty, aType, aColor, aRank, aLang As New ArrayList
        Try
            Assert.True(g.LoadColumns(form, "epOgrid1", 7, aName, aStatus, aFrozen, aCaption, aProperty, aType, aColor, aRank, aLang))
            Assert.Equal({"MENO", "PRIEZVISKO"}, aName.Cast(Of String))
            Assert.Equal({"Meno", "Priezvisko"}, aCaption.Cast(Of String))
            ' R 255 with G and B at 0 gives the same ARGB as Color.Red.
            Assert.Equal(Color.Red.ToArgb(), CType(aColor(0), Color).ToArgb())
            Assert.True(CType(aColor(1), Color).IsEmpty)
            ' Each aLang entry is a Hashtable keyed by language, and "ENG" holds
            ' METAHEADERTEXT_ENG.
            Assert.Equal("Meno (en)", CType(aLang(0), Hashtable)("ENG"))
            Dim id As Integer = g.FindColumn(form, "epOgrid1", 7, "PRIEZVISKO")
            Assert.Equal("PRIEZVISKO", New CMETA_OBJECT_DATAGRID(CStr(id)) With {.FLUSH = True}.NAMEGRIDCOLUMN)
            ' FindColumn returns 0 when no row matches.
            Assert.Equal(0, g.FindColumn(form, "epOgrid1", 8, "PRIEZVISKO"))
            Assert.True(g.DeleteRecord(form, "epOgrid1", 7))
            ' Loading again after DeleteRecord still succeeds, but the lists come back empty, so
            ' they are cleared rather than appended to.
            Assert.True(g.LoadColumns(form, "epOgrid1", 7, aName, aStatus, aFrozen, aCaption, aProperty, aType, aColor, aRank, aLang))
            Assert.Empty(aName)
        Finally
            O.SS.SharedVariables.UseEncryption = True
        End Try
    End Sub

End Class
