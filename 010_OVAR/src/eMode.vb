Public Enum eMode
    Mixed = 0
    Online = 1
    Offline = 2
    ''' <summary>
    ''' Handled exactly like Offline in every branch of myOLEDB.
    ''' </summary>
    OfflinePernament = 3
    ''' <summary>
    ''' Local draft mode: maxID_* hands out negative ids (min-2), which SELECTDATA's id>-1 filters hide.
    ''' Each part names it in its own spelling.
    ''' </summary>
    LOCAL = 4
    DebugWithSampleData = 4
    NEXTVERSION = 4
    TEST = 4
    RFC = 4
    Server = 4
    SuplikReader = 4
    myOLEDB_ODBC = 4
    DeviceNew = 4
    slave = 4
    Draft = 4
    SubMode = 4
    [Private] = 4
    ExportProducts = 4
    Client = 4
    Dictionary = 4
    mStart = 4
    SINGLE_USER = 4
    SQLITE = 4
    ''' <summary>Online with encrypted filter values.</summary>
    Online_MUT_Sync_Encrypted = 5
    DB_ENCRYPTED = 5
    Offline_MUT_Sync = 6
    ''' <summary>Print copy: O.PRINT.Utils does not open OA.mdb.</summary>
    KOPIA = 7
    ''' <summary>Local file with table sync from the server (O.PRINT.Utils).</summary>
    LOKAL = 8
End Enum
