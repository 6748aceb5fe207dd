Public Enum eMode
    Mixed = 0
    Online = 1
    Offline = 2
    ''' <summary>
    ''' Handled exactly like Offline in every branch of myOLEDB.
    ''' </summary>
    OfflinePernament = 3
    ''' <summary>
    ''' The permanent local mode under the names the parts give it: maxID_* hands out negative ids (min-2),
    ''' which SELECTDATA's id>-1 filters hide.
    ''' </summary>
    LOCAL = OfflinePernament
    DebugWithSampleData = OfflinePernament
    NEXTVERSION = OfflinePernament
    TEST = OfflinePernament
    RFC = OfflinePernament
    Server = OfflinePernament
    SuplikReader = OfflinePernament
    myOLEDB_ODBC = OfflinePernament
    DeviceNew = OfflinePernament
    slave = OfflinePernament
    Draft = OfflinePernament
    SubMode = OfflinePernament
    [Private] = OfflinePernament
    ExportProducts = OfflinePernament
    Client = OfflinePernament
    Dictionary = OfflinePernament
    mStart = OfflinePernament
    SINGLE_USER = OfflinePernament
    SQLITE = OfflinePernament
    ''' <summary>Online with encrypted filter values.</summary>
    Online_MUT_Sync_Encrypted = 5
    DB_ENCRYPTED = 5
    Offline_MUT_Sync = 6
    ''' <summary>Print copy: O.PRINT.Utils does not open OA.mdb.</summary>
    KOPIA = 7
    ''' <summary>Local file with table sync from the server (O.PRINT.Utils).</summary>
    LOKAL = 8
End Enum
