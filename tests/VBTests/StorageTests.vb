Imports System.Reflection
Imports O.STORAGE.CODEBOOK.CC
Imports O.STORAGE.CORE.CCORE
Imports Xunit

''' <summary>
''' 013 (META_*) and 005 (C_*) row classes on the local data files (DATA\OA.mdb, DATA\cMain.mdb) in Offline
''' mode: the record jobs of every class and the id rules. Each test makes and removes its own rows.
''' </summary>
Public Class StorageTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run before the constructor body, so these capture the shared mode and
    ''' design flag as they were before the constructor switches them, and Dispose can restore them.
    ''' </summary>
    Private ReadOnly mode As O.VAR.eMode = O.VAR.SharedVariables.Mode
    Private ReadOnly design As Boolean = O.VAR.SharedVariables.DesignMode

    ''' <summary>
    ''' xUnit creates a fresh instance for each test, so every test starts Offline with DesignMode
    ''' off.
    ''' </summary>
    Public Sub New()
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
        O.VAR.SharedVariables.DesignMode = False
    End Sub

    ''' <summary>
    ''' xUnit disposes the instance after each test, so the shared switches go back to what they
    ''' were, even after a failed assertion.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        O.VAR.SharedVariables.Mode = mode
        O.VAR.SharedVariables.DesignMode = design
    End Sub

    ''' <summary>ADD, EXISTS, FILL, UPDATE, COPY, RecordCount, SELECTDATA and DELETE on one class.</summary>
    Friend Shared Sub RecordJobs(ByVal t As Type, ByVal key As String, ByVal field As String, ByVal v1 As Object, ByVal v2 As Object, Optional ByVal id As Object = Nothing)
        ' The class is driven late-bound through Object. The key is a public field set by
        ' reflection, and the value goes through CallByName, so it may be a property.
        Dim a As Object = Activator.CreateInstance(t)
        ' With no id given, the new id is the class's max property plus one, e.g. a max of 41
        ' gives 42. CInt makes it an Integer, so the numeric branches below apply.
        If id Is Nothing Then id = CInt(CallByName(a, "max" & key, CallType.Get)) + 1
        ' This is the target id for COPY. A string id gets "b" appended ("7" gives "7b"), and an
        ' Integer id is incremented (42 gives 43).
        Dim id2 As Object = If(TypeOf id Is String, id & "b", CInt(id) + 1)
        t.GetField(key).SetValue(a, id)
        CallByName(a, field, CallType.Let, v1)
        Assert.True(a.ADD(), t.Name & ".ADD")
        ' EXISTS and the id constructor both take the id as text, whatever the key's type.
        Assert.True(a.EXISTS(CStr(id)), t.Name & ".EXISTS")
        ' A separate instance built from the id and filled from storage proves that ADD wrote v1
        ' to the data file rather than only into a.
        Dim b As Object = Activator.CreateInstance(t, CStr(id))
        Assert.True(b.FILL(), t.Name & ".FILL")
        Assert.Equal(v1, CallByName(b, field, CallType.Get))
        CallByName(b, field, CallType.Let, v2)
        Assert.True(b.UPDATE(), t.Name & ".UPDATE")
        ' A third fresh instance confirms that UPDATE persisted v2.
        Dim c As Object = Activator.CreateInstance(t, CStr(id))
        c.FILL()
        Assert.Equal(v2, CallByName(c, field, CallType.Get))
        Assert.True(a.COPY(CStr(id), CStr(id2)), t.Name & ".COPY")
        ' The same filter serves RecordCount and DataTable.Select, e.g. "ID_BANKY IN (42,43)" for
        ' numbers or "MYNAME IN ('7','7b')" for a string id.
        Dim cond As String = key & " IN (" & If(TypeOf id Is String, "'" & id & "','" & id2 & "'", id & "," & id2) & ")"
        Assert.Equal(2, CInt(a.RecordCount(cond)))
        ' SELECTDATA returns a whole table; the filter is applied on the client side, and it must
        ' find exactly the original and the copy.
        Dim rows As DataRow() = CType(a.SELECTDATA(), DataTable).Select(cond)
        Assert.Equal(2, rows.Length)
        ' a deletes the row for its own key; the copy is removed through an instance built with
        ' id2. Afterwards both checks expect nothing left, so the test leaves no rows behind.
        Assert.True(a.DELETE(), t.Name & ".DELETE")
        Dim d As Object = Activator.CreateInstance(t, CStr(id2))
        Assert.True(d.DELETE())
        Assert.False(a.EXISTS(CStr(id)), t.Name & " deleted")
        Assert.Equal(0, CInt(a.RecordCount(cond)))
    End Sub

    ''' <summary>
    ''' This polls the condition about every 50 ms. The condition is checked before the deadline, so
    ''' a condition that turns true just in time still passes; otherwise the assertion fails with
    ''' the message after 10 seconds.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal cond As Func(Of Boolean), ByVal what As String)
        Dim until As Date = Date.Now.AddSeconds(10)
        Do Until cond()
            Assert.True(Date.Now < until, what)
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>A T* cache: TADD, TUPDATE and TDELETE change the shared table at once and the data file on a thread.</summary>
    Friend Shared Sub CacheJobs(ByVal t As Type, ByVal key As String, ByVal field As String, ByVal v1 As Object, ByVal v2 As Object, Optional ByVal id As Object = Nothing)
        ' a drives the cache calls. check only reads the data file through EXISTS and FILL, to
        ' observe the write that happens on the thread.
        Dim a As Object = Activator.CreateInstance(t)
        Dim check As Object = Activator.CreateInstance(t)
        ' The cache is loaded before max is read. The table returned later by LoadTable(False) is
        ' held in cache and never reloaded, so the asserts see the in-place changes made by
        ' TUPDATE and TDELETE.
        a.LoadTable(True)
        If id Is Nothing Then id = CInt(CallByName(a, "max" & key, CallType.Get)) + 1
        t.GetField(key).SetValue(a, id)
        t.GetField(key).SetValue(check, id)
        CallByName(a, field, CallType.Let, v1)
        a.TADD()
        Dim cache As DataTable = a.LoadTable(False)
        ' This is a single-row filter, e.g. "ID_BANKY=42", or quoted for a string id.
        Dim cond As String = key & "=" & If(TypeOf id Is String, "'" & id & "'", id)
        Assert.Equal(v1, cache.Select(cond)(0)(field))
        ' The cached table already holds v1; the file write runs on a thread, so it is awaited for
        ' up to 10 seconds.
        WaitFor(Function() check.EXISTS(CStr(id)), t.Name & " TADD")
        CallByName(a, field, CallType.Let, v2)
        a.TUPDATE()
        Assert.Equal(v2, cache.Select(cond)(0)(field))
        ' Each poll re-reads the row. Equals on boxed values needs the type to match as well as
        ' the value, e.g. Integer 5 for DEN.
        WaitFor(Function()
                    check.FILL()
                    Return v2.Equals(CallByName(check, field, CallType.Get))
                End Function, t.Name & " TUPDATE")
        ' TDELETE empties the row from the cache at once, and the file row disappears later.
        a.TDELETE()
        Assert.Empty(cache.Select(cond))
        WaitFor(Function() Not check.EXISTS(CStr(id)), t.Name & " TDELETE")
    End Sub

    <Fact>
    Public Sub MetaClassesAddFillUpdateCopyCountSelectDelete()
        ' Each call passes the class, its key field, the field to edit and two values. The
        ' accented values check that text round-trips through the file.
        RecordJobs(GetType(CMETA_AUDIT), "ID_AUDIT", "METAOBJECT", "osoba", "firma")
        RecordJobs(GetType(CMETA_OBJECT), "ID_META", "METAFILE", "a.exe", "b.exe")
        RecordJobs(GetType(CMETA_OBJECT_DATAGRID), "ID_META_DATAGRID", "NAMEFORM", "frmA", "frmB")
        RecordJobs(GetType(CMETA_OBJECT_PRINT), "ID_META", "METANAME", "Zmluva", "Faktúra")
        RecordJobs(GetType(CMETA_OBJECT_SQL_HISTORY), "ID_SQL", "XSQL", "SELECT 1", "SELECT 2")
        RecordJobs(GetType(CMETA_TEXT), "ID_TEXT", "TEXTNAME", "Meno", "Priezvisko")
        RecordJobs(GetType(CMETA_OPTION), "MYNAME", "MYVALUE", "modrá", "zelená")
    End Sub

    <Fact>
    Public Sub CodeListClassesAddFillUpdateCopyCountSelectDelete()
        RecordJobs(GetType(CC_BANKY), "ID_BANKY", "NAZ_BANKY", "Tatra banka", "VÚB")
        RecordJobs(GetType(CC_JAZYK), "ID_JAZYK", "N_JAZYK", "slovenčina", "čeština")
        RecordJobs(GetType(CC_KS), "ID_KS", "NAZ_KS", "tovar", "služby")
        RecordJobs(GetType(CC_POMER), "ID_POMER", "NAZOV", "TPP", "dohoda")
        RecordJobs(GetType(CC_RUCENIE), "ID_RUCENIE", "NAZOV", "neobmedzené", "obmedzené")
        RecordJobs(GetType(CC_SESSION), "ID_SESSION", "NOTE1", "ráno", "večer")
        RecordJobs(GetType(CC_SPOSOB_PLATBA), "ID_SPOSOB_PLATBA", "N_SPOSOB_PLATBA", "hotovosť", "prevod")
        RecordJobs(GetType(CC_STATE), "ID_STATE", "XSTATE", "Slovakia", "Czechia")
        RecordJobs(GetType(CC_TITUL), "ID_TITUL", "SKR_TITUL", "Ing.", "Mgr.")
        RecordJobs(GetType(CC_ZARADENIE), "ID_ZARADENIE", "NAZOV", "referent", "vedúci")
        ' CC_MENA is keyed by MENO and edits the numeric DEN, so the values are Integers rather
        ' than strings.
        RecordJobs(GetType(CC_MENA), "MENO", "DEN", 4, 5)
    End Sub

    <Fact>
    Public Sub CachesUpdateTheirTableAtOnceAndTheDataFileOnAThread()
        CacheJobs(GetType(TCC_BANKY), "ID_BANKY", "NAZ_BANKY", "Tatra banka", "VÚB")
        CacheJobs(GetType(TCC_KS), "ID_KS", "NAZ_KS", "tovar", "služby")
        CacheJobs(GetType(TCC_MENA), "MENO", "DEN", 4, 5)
        CacheJobs(GetType(TCC_RUCENIE), "ID_RUCENIE", "NAZOV", "neobmedzené", "obmedzené")
        CacheJobs(GetType(TCC_SESSION), "ID_SESSION", "NOTE1", "ráno", "večer")
        CacheJobs(GetType(TCC_SPOSOB_PLATBA), "ID_SPOSOB_PLATBA", "N_SPOSOB_PLATBA", "hotovosť", "prevod")
        CacheJobs(GetType(TCC_STATE), "ID_STATE", "XSTATE", "Slovakia", "Czechia")
        CacheJobs(GetType(TCC_ZARADENIE), "ID_ZARADENIE", "NAZOV", "referent", "vedúci")
        CacheJobs(GetType(TCMETA_AUDIT), "ID_AUDIT", "METAOBJECT", "osoba", "firma")
        CacheJobs(GetType(TCMETA_OBJECT), "ID_META", "METAFILE", "a.exe", "b.exe")
        CacheJobs(GetType(TCMETA_OBJECT_DATAGRID), "ID_META_DATAGRID", "NAMEFORM", "frmA", "frmB")
        CacheJobs(GetType(TCMETA_OBJECT_PRINT), "ID_META", "METANAME", "Zmluva", "Faktúra")
        CacheJobs(GetType(TCMETA_OBJECT_SQL_HISTORY), "ID_SQL", "XSQL", "SELECT 1", "SELECT 2")
        CacheJobs(GetType(TCMETA_OPTION), "MYNAME", "MYVALUE", "modrá", "zelená")
        CacheJobs(GetType(TCMETA_TEXT), "ID_TEXT", "TEXTNAME", "Meno", "Priezvisko")
    End Sub

    ''' <summary>
    ''' A TUPDATE of a record that is not cached leaves the cached rows alone (also an empty cache),
    ''' and an id above Int16's range is cached, updated and deleted like any other.
    ''' </summary>
    <Fact>
    Public Sub CachesTakeIdsAboveInt16AndUpdateOnlyTheirOwnRow()
        ' Each tuple holds the type, key, field, v1 and v2. TCC_MENA and TCMETA_OPTION do not
        ' appear in this list.
        For Each c In {(GetType(TCC_BANKY), "ID_BANKY", "NAZ_BANKY", "Tatra banka", "VÚB"), (GetType(TCC_KS), "ID_KS", "NAZ_KS", "tovar", "služby"),
                       (GetType(TCC_RUCENIE), "ID_RUCENIE", "NAZOV", "neobmedzené", "obmedzené"), (GetType(TCC_SESSION), "ID_SESSION", "NOTE1", "ráno", "večer"),
                       (GetType(TCC_SPOSOB_PLATBA), "ID_SPOSOB_PLATBA", "N_SPOSOB_PLATBA", "hotovosť", "prevod"), (GetType(TCC_STATE), "ID_STATE", "XSTATE", "Slovakia", "Czechia"),
                       (GetType(TCC_ZARADENIE), "ID_ZARADENIE", "NAZOV", "referent", "vedúci"), (GetType(TCMETA_AUDIT), "ID_AUDIT", "METAOBJECT", "osoba", "firma"),
                       (GetType(TCMETA_OBJECT), "ID_META", "METAFILE", "a.exe", "b.exe"), (GetType(TCMETA_OBJECT_DATAGRID), "ID_META_DATAGRID", "NAMEFORM", "frmA", "frmB"),
                       (GetType(TCMETA_OBJECT_PRINT), "ID_META", "METANAME", "Zmluva", "Faktúra"), (GetType(TCMETA_OBJECT_SQL_HISTORY), "ID_SQL", "XSQL", "SELECT 1", "SELECT 2"),
                       (GetType(TCMETA_TEXT), "ID_TEXT", "TEXTNAME", "Meno", "Priezvisko")}
            ' This instance updates id 40001, which the assertion expects to be absent from the
            ' cache, so TUPDATE must not add or change any cached row.
            Dim stranger As Object = Activator.CreateInstance(c.Item1)
            Dim cache As DataTable = stranger.LoadTable(True)
            c.Item1.GetField(c.Item2).SetValue(stranger, 40001)
            CallByName(stranger, c.Item3, CallType.Let, c.Item4)
            stranger.TUPDATE()
            Assert.Empty(cache.Select(c.Item2 & "=40001"))
            ' The full cache cycle then runs on the fixed id 40000, which is above Int16's 32767,
            ' so max is not consulted.
            CacheJobs(c.Item1, c.Item2, c.Item3, c.Item4, c.Item5, 40000)
        Next
    End Sub

    ''' <summary>The next id is max+1; after an ADD with it, max returns that id.</summary>
    <Fact>
    Public Sub NewIdIsMaxPlusOne()
        ' For example, a max of 41 means 42 is added, after which max must report 42. The row is
        ' then deleted.
        For Each c In {(GetType(CMETA_TEXT), "ID_TEXT"), (GetType(CMETA_AUDIT), "ID_AUDIT"), (GetType(CC_KS), "ID_KS"), (GetType(CC_TITUL), "ID_TITUL")}
            Dim a As Object = Activator.CreateInstance(c.Item1)
            Dim id As Integer = CInt(CallByName(a, "max" & c.Item2, CallType.Get)) + 1
            c.Item1.GetField(c.Item2).SetValue(a, id)
            Assert.True(a.ADD())
            Assert.Equal(id, CInt(CallByName(a, "max" & c.Item2, CallType.Get)))
            Assert.True(a.DELETE())
        Next
    End Sub

    ''' <summary>
    ''' In the local draft mode the code lists and meta tables hand out min-2 (or -2 when that is not negative; 0 on an empty table): a row added with it makes the next
    ''' id two lower, and SELECTDATA (id > -1) does not list it. (Built Offline: in that mode a constructor
    ''' would wait for the server.)
    ''' </summary>
    <Fact>
    Public Sub LocalModeHandsOutNegativeIdsThatSelectDataHides()
        ' Each pair is a class and its key field.
        For Each c In {(GetType(CC_BANKY), "ID_BANKY"), (GetType(CC_JAZYK), "ID_JAZYK"), (GetType(CC_KS), "ID_KS"), (GetType(CC_POMER), "ID_POMER"),
                       (GetType(CC_RUCENIE), "ID_RUCENIE"), (GetType(CC_SESSION), "ID_SESSION"), (GetType(CC_SPOSOB_PLATBA), "ID_SPOSOB_PLATBA"),
                       (GetType(CC_STATE), "ID_STATE"), (GetType(CC_TITUL), "ID_TITUL"), (GetType(CC_ZARADENIE), "ID_ZARADENIE"),
                       (GetType(CMETA_TEXT), "ID_TEXT"), (GetType(CMETA_AUDIT), "ID_AUDIT")}
            ' The loop switches to LOCAL further down, so Offline is restored before each
            ' construction.
            O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
            Dim a As Object = Activator.CreateInstance(c.Item1)
            ' A positive row is added first, so the table is not empty and SELECTDATA has a
            ' visible row to find.
            Dim pos As Integer = CInt(CallByName(a, "max" & c.Item2, CallType.Get)) + 1
            c.Item1.GetField(c.Item2).SetValue(a, pos)
            Assert.True(a.ADD())
            O.VAR.SharedVariables.Mode = O.VAR.eMode.LOCAL
            ' In LOCAL mode, max hands out a negative draft id, e.g. -6 when the lowest id is -4.
            Dim id As Integer = CInt(CallByName(a, "max" & c.Item2, CallType.Get))
            Assert.True(id < 0, c.Item1.Name)
            c.Item1.GetField(c.Item2).SetValue(a, id)
            Assert.True(a.ADD())
            ' After a row with that id is added, the next id drops by two, e.g. from -6 to -8.
            Assert.Equal(id - 2, CInt(CallByName(a, "max" & c.Item2, CallType.Get)))
            ' The draft row must not be listed, while the positive row appears exactly once.
            Assert.Empty(CType(a.SELECTDATA(), DataTable).Select(c.Item2 & "=" & id))
            Assert.Single(CType(a.SELECTDATA(), DataTable).Select(c.Item2 & "=" & pos))
            Assert.True(a.EXISTS(CStr(id)))
            ' Both deletes run in LOCAL mode. The draft row goes first, then the key is set back
            ' to pos to remove the positive row.
            Assert.True(a.DELETE())
            c.Item1.GetField(c.Item2).SetValue(a, pos)
            Assert.True(a.DELETE())
        Next
    End Sub

End Class
