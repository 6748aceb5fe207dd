' Builds a fixed description of the indexes expected on a set of database tables, as a Hashtable
' keyed by table name whose values are ArrayLists of cTableCheck records. Each record names the
' table, the indexed column, the index name and an eIndexType from O.VAR. CheckIndexes fills hICH
' through the working variables a and cTCH, which it reassigns for every table and every index,
' then returns hICH itself. Most tables get one Primary entry named "PRIMARY". DICT_SK_EN,
' META_AUDIT and SPO_KURZ also get entries of type None whose index name equals the column name.
Imports Microsoft.VisualBasic
Imports O.VAR

Partial Public Class CreateVyvojMirror

    ''' <summary>
    ''' Takes no input and builds everything from literals, so the result is the same table list on
    ''' every call. hICH must already refer to a collection when the method starts, because nothing
    ''' here creates it. It must also not yet hold any of these table names: Hashtable.Add throws on
    ''' a duplicate key, so calling this method twice on the same hICH fails at the first table,
    ''' C_BANKY. The return value is the same hICH reference, not a copy, so the field and the
    ''' caller see the same filled table.
    ''' </summary>
    Public Function CheckIndexes() As Hashtable

        ' A fresh ArrayList is needed for each table. The Hashtable stores a reference to the
        ' list, so reusing one list would leave every key pointing at the same list holding all
        ' entries of all tables.
        a = New ArrayList
        ' A new cTableCheck is made for every entry, since ArrayList.Add stores the reference. If
        ' one object were reused, every entry already added would change to the last values
        ' assigned.
        cTCH = New cTableCheck
        ' ColumnName is the indexed column. IndexName "PRIMARY" with IndexType Primary is the
        ' pattern used for every primary-key entry below.
        cTCH.ColumnName = "ID_BANKY"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_BANKY"
        ' The fully qualified O.VAR.eIndexType.Primary separates primary entries from the None
        ' entries used for the secondary indexes later on.
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        ' The key passed to Add is always the same string as cTCH.TableName in that block. Code
        ' that looks up a table by name relies on the two matching exactly, including case, since
        ' the Hashtable is created elsewhere and its key comparer is not chosen here.
        hICH.Add("C_BANKY", a)

        ' From here each block repeats the same five steps: new list, new record, three string
        ' fields plus the index type, add the record, store the list under the table name.
        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_HONOTENIE"
        cTCH.IndexName = "PRIMARY"
        ' The column string is set by hand and is not derived from the table name. Here
        ' C_HODNOTENIE expects column ID_HONOTENIE, and CO_HODNOTENIE further down expects the
        ' same spelling.
        cTCH.TableName = "C_HODNOTENIE"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_HODNOTENIE", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_JAZYK"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_JAZYK"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_JAZYK", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_KNIHY"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_KNIHY"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_KNIHY", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_KS"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_KS"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_KS", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_KURZ_FREKVENTANT"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_KURZ_FREKVENTANT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_KURZ_FREKVENTANT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SKUPINA1"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_KURZ_SKUPINA1"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_KURZ_SKUPINA1", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SKUPINA2"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_KURZ_SKUPINA2"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_KURZ_SKUPINA2", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_KURZ_UROVEN"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_KURZ_UROVEN"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_KURZ_UROVEN", a)

        a = New ArrayList
        cTCH = New cTableCheck
        ' C_MENA is keyed on MENO, not on an ID_ column, so tools that assume every primary column
        ' starts with ID_ would not match this table.
        cTCH.ColumnName = "MENO"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_MENA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_MENA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_PERSON"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_PERSON"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_PERSON", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_POMER"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_POMER"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_POMER", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_RUCENIE"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_RUCENIE"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_RUCENIE", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SESSION"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_SESSION"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_SESSION", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SESSION_EVENT"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_SESSION_EVENT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_SESSION_EVENT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SPOSOB_PLATBA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_SPOSOB_PLATBA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_SPOSOB_PLATBA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_STATE"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_STATE"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_STATE", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_TITUL"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_TITUL"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_TITUL", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_TRIEDA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_TRIEDA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_TRIEDA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_UROVEN"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_UROVEN"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_UROVEN", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_ZARADENIE"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "C_ZARADENIE"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("C_ZARADENIE", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_FIRMA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_FIRMA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_FIRMA", a)

        ' Same column string as C_HODNOTENIE, so both tables are checked against an identical
        ' primary column name.
        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_HONOTENIE"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_HODNOTENIE"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_HODNOTENIE", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_INFO"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_INFO"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_INFO", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_KURZ"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_KURZ"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_KURZ", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_OSOBA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_OSOBA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_OSOBA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_PLATBA_PRIJEM"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_PLATBA_PRIJEM"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_PLATBA_PRIJEM", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_POLOZKY"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_POLOZKY"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_POLOZKY", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_POMER"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_POMER"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_POMER", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_TRIEDA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "CO_TRIEDA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("CO_TRIEDA", a)

        ' DICT_SK_EN is the first table with more than one entry: the primary index on ID_DICT
        ' followed by two secondary indexes. All three records go into one list before the single
        ' hICH.Add call below.
        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_DICT"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "DICT_SK_EN"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        ' cTCH is replaced while a keeps the previous record, so the ID_DICT entry stays intact
        ' while the DICT_EN entry is filled.
        cTCH = New cTableCheck
        cTCH.ColumnName = "DICT_EN"
        cTCH.IndexName = "DICT_EN"
        cTCH.TableName = "DICT_SK_EN"
        ' Secondary indexes use IndexType None and an IndexName equal to ColumnName. For example,
        ' DICT_EN is both the column and the index name.
        cTCH.IndexType = O.VAR.eIndexType.None
        a.Add(cTCH)
        cTCH = New cTableCheck
        cTCH.ColumnName = "DICT_SK"
        cTCH.IndexName = "DICT_SK"
        cTCH.TableName = "DICT_SK_EN"
        cTCH.IndexType = O.VAR.eIndexType.None
        a.Add(cTCH)
        ' The list stored here holds three records in insertion order: ID_DICT as Primary, then
        ' DICT_EN and DICT_SK as None. Consumers that read entry 0 as the primary key depend on
        ' this order.
        hICH.Add("DICT_SK_EN", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_ZMLUVA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "ISTRO_ZMLUVA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("ISTRO_ZMLUVA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_ZMLUVA_SPLATKA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "ISTRO_ZMLUVA_SPLATKY"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("ISTRO_ZMLUVA_SPLATKY", a)

        ' META_AUDIT holds two records: primary ID_AUDIT and a secondary index on ID_META.
        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_AUDIT"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "META_AUDIT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        ' ID_META appears here as a secondary index and below as the primary column of META_OBJECT
        ' and META_OBJECT_PRINT. Each of these stays a separate record in its own table's list.
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_META"
        cTCH.IndexName = "ID_META"
        cTCH.TableName = "META_AUDIT"
        cTCH.IndexType = O.VAR.eIndexType.None
        a.Add(cTCH)
        ' Stores the two-record list for META_AUDIT, the second table with more than one entry.
        hICH.Add("META_AUDIT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_META"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "META_OBJECT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("META_OBJECT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_META_DATAGRID"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "META_OBJECT_DATAGRID"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("META_OBJECT_DATAGRID", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_META"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "META_OBJECT_PRINT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("META_OBJECT_PRINT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SQL"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "META_OBJECT_SQL_HISTORY"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("META_OBJECT_SQL_HISTORY", a)

        a = New ArrayList
        cTCH = New cTableCheck
        ' META_OPTION is keyed on MYNAME, another primary column without the ID_ prefix.
        cTCH.ColumnName = "MYNAME"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "META_OPTION"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("META_OPTION", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_TEXT"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "META_TEXT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("META_TEXT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_ACTION"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_ACTION"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_ACTION", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_DESTINATION"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_DESTINATION"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_DESTINATION", a)

        ' PRO_ERROR takes its primary column from the string ID_DESTINATION, as do
        ' PRO_DESTINATION, PRO_LOG, PRO_NOTIFICATION, PRO_SUCCESS and PRO_TIME. A change to the
        ' expected column of one of them has to be made in its own block.
        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_DESTINATION"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_ERROR"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_ERROR", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_EVENT"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_EVENT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_EVENT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_EVENT_ERROR"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_EVENT_ERROR"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_EVENT_ERROR", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_FOLDER"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_FOLDERS"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_FOLDERS", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_HEADER"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_HEADER"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_HEADER", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_DESTINATION"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_LOG"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_LOG", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_DESTINATION"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_NOTIFICATION"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_NOTIFICATION", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_PROTOCOL"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_PROTOCOL"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_PROTOCOL", a)

        a = New ArrayList
        cTCH = New cTableCheck
        ' The column ID_REPEAT_TIME differs from the table suffix REPEAT. It is compared
        ' literally, like every other column string.
        cTCH.ColumnName = "ID_REPEAT_TIME"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_REPEAT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_REPEAT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SETTING"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_SETTING"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_SETTING", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_DESTINATION"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_SUCCESS"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_SUCCESS", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_DESTINATION"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_TIME"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_TIME", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_WATCHERCHANGETYPES"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "PRO_WATCHERCHANGETYPES"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("PRO_WATCHERCHANGETYPES", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_BANKA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_BANKA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_BANKA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_FAKTURA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_FAKTURA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_FAKTURA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_FAKT_POLOZKY"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_FAKTURA_POLOZKY"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_FAKTURA_POLOZKY", a)

        ' SPO_KURZ has the longest list: one Primary entry on ID_SP_KURZ and five None entries,
        ' six records in all.
        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SP_KURZ"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_KURZ"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        ' The five secondary entries on ID_STUDENT, ID_KURZ, ID_LEKTOR, ID_TRIEDA and
        ' ID_POHLADAVKA each use the column name as the index name, following the same rule as
        ' DICT_SK_EN and META_AUDIT.
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_STUDENT"
        cTCH.IndexName = "ID_STUDENT"
        cTCH.TableName = "SPO_KURZ"
        cTCH.IndexType = O.VAR.eIndexType.None
        a.Add(cTCH)
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_KURZ"
        cTCH.IndexName = "ID_KURZ"
        cTCH.TableName = "SPO_KURZ"
        cTCH.IndexType = O.VAR.eIndexType.None
        a.Add(cTCH)
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_LEKTOR"
        cTCH.IndexName = "ID_LEKTOR"
        cTCH.TableName = "SPO_KURZ"
        cTCH.IndexType = O.VAR.eIndexType.None
        a.Add(cTCH)
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_TRIEDA"
        cTCH.IndexName = "ID_TRIEDA"
        cTCH.TableName = "SPO_KURZ"
        cTCH.IndexType = O.VAR.eIndexType.None
        a.Add(cTCH)
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_POHLADAVKA"
        cTCH.IndexName = "ID_POHLADAVKA"
        cTCH.TableName = "SPO_KURZ"
        cTCH.IndexType = O.VAR.eIndexType.None
        a.Add(cTCH)
        ' Stores all six SPO_KURZ records under one key; the Primary record is at index 0,
        ' followed by the five None records in the order they were added.
        hICH.Add("SPO_KURZ", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SPO_KURZ_DATUM"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_KURZ_DATUM"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_KURZ_DATUM", a)

        a = New ArrayList
        cTCH = New cTableCheck
        ' ID_LEKTOR is the primary column here and a secondary index column in SPO_KURZ. The two
        ' are independent records in different lists.
        cTCH.ColumnName = "ID_LEKTOR"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_LEKTOR"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_LEKTOR", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SPO_LEKTOR_KURZ"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_LEKTOR_KURZ"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_LEKTOR_KURZ", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_OBJEDNAVKA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_OBJEDNAVKA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_OBJEDNAVKA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_OBJ_POLOZKY"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_OBJEDNAVKA_POLOZKY"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_OBJEDNAVKA_POLOZKY", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_PLATBA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_PLATBA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_PLATBA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        ' Likewise, ID_POHLADAVKA is primary in SPO_POHLADAVKA and a None entry in SPO_KURZ.
        cTCH.ColumnName = "ID_POHLADAVKA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_POHLADAVKA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_POHLADAVKA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_POZIC_KNIHA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_POZIC_KNIHA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_POZIC_KNIHA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_PREKLADATEL"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_PREKLADATEL"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_PREKLADATEL", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_PRIHLASKA"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_PRIHLASKA"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_PRIHLASKA", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_SPO_ROZVRH"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_ROZVRH"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_ROZVRH", a)

        a = New ArrayList
        cTCH = New cTableCheck
        ' ID_STUDENT is primary in SPO_STUDENT and a None entry in SPO_KURZ.
        cTCH.ColumnName = "ID_STUDENT"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_STUDENT"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_STUDENT", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_TLMOCNIK"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "SPO_TLMOCNIK"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("SPO_TLMOCNIK", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_MENU"
        cTCH.IndexName = "PRIMARY"
        ' The three ZB_ table names use the spelling LIBARY. Keys and TableName values must match
        ' the database's table names exactly for a lookup by name to succeed.
        cTCH.TableName = "ZB_LIBARY_MENU"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("ZB_LIBARY_MENU", a)

        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_MENU_MONEY"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "ZB_LIBARY_MENU_MONEY"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("ZB_LIBARY_MENU_MONEY", a)

        ' Last table added. After this block hICH holds one key for each block above, and only
        ' DICT_SK_EN, META_AUDIT and SPO_KURZ have lists longer than one.
        a = New ArrayList
        cTCH = New cTableCheck
        cTCH.ColumnName = "ID_MONEY"
        cTCH.IndexName = "PRIMARY"
        cTCH.TableName = "ZB_LIBARY_MONEY"
        cTCH.IndexType = O.VAR.eIndexType.Primary
        a.Add(cTCH)
        hICH.Add("ZB_LIBARY_MONEY", a)

        ' Returns the class-level hICH itself. Changes the caller makes to the returned table also
        ' change the field, and a and cTCH are left pointing at the ZB_LIBARY_MONEY list and
        ' record.
        Return hICH
    End Function

End Class
