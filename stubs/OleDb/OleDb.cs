// STAND-IN for the Microsoft Jet 4.0 engine and its OLE DB provider (System.Data.OleDb in System.Data.dll),
// and for SQL Server reached through Provider=SQLOLEDB. Jet is a Windows engine and Mono's System.Data.OleDb
// throws NotImplementedException, so on non-Windows builds Directory.Build.targets re-points every built
// assembly's System.Data.OleDb type references to this assembly. Each type hands on to System.Data.Odbc:
//  - a Jet provider: Debian's SQLite 3 ODBC driver (SQLite3) on the file that Data Source names (backslashes
//    turned to slashes); a file that does not exist yet is created from the .sql script beside it
//    (DATA\OA.mdb <- DATA\OA.sql);
//  - Provider=SQLOLEDB: MariaDB (driver "MariaDB Unicode"), Data Source = host, Initial Catalog = database.
// Only the members the program calls are here.
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Common;
using System.Data.Odbc;
using System.IO;
using System.Text.RegularExpressions;

namespace System.Data.OleDb
{
    public enum OleDbType
    {
        Empty = 0, SmallInt = 2, Integer = 3, Single = 4, Double = 5, Currency = 6, Date = 7, BSTR = 8,
        IDispatch = 9, Error = 10, Boolean = 11, Variant = 12, IUnknown = 13, Decimal = 14, TinyInt = 16,
        UnsignedTinyInt = 17, UnsignedSmallInt = 18, UnsignedInt = 19, BigInt = 20, UnsignedBigInt = 21,
        Filetime = 64, Guid = 72, Binary = 128, Char = 129, WChar = 130, Numeric = 131, DBDate = 133,
        DBTime = 134, DBTimeStamp = 135, PropVariant = 138, VarNumeric = 139, VarChar = 200,
        LongVarChar = 201, VarWChar = 202, LongVarWChar = 203, VarBinary = 204, LongVarBinary = 205
    }

    public sealed class OleDbConnection : DbConnection
    {
        internal readonly OdbcConnection Inner = new OdbcConnection();
        private string _cs = "";
        internal bool IsJet;

        public OleDbConnection() { }
        public OleDbConnection(string connectionString) { ConnectionString = connectionString; }

        public override string ConnectionString
        {
            get { return _cs; }
            set
            {
                _cs = value ?? "";
                var b = new DbConnectionStringBuilder { ConnectionString = _cs };
                string provider = Get(b, "Provider"), source = Get(b, "Data Source");
                // Any connection string without SQLOLEDB is taken as Jet here, including one with
                // no Provider at all. The real OleDbConnection throws an ArgumentException when no
                // provider is named.
                IsJet = provider.IndexOf("SQLOLEDB", StringComparison.OrdinalIgnoreCase) < 0;
                if (IsJet)
                    Inner.ConnectionString = "Driver=SQLite3;Database=" + source.Replace('\\', '/') + ";";
                else
                    Inner.ConnectionString = "Driver={MariaDB Unicode};Server=" + source + ";Database=" + Get(b, "Initial Catalog")
                        + ";Uid=" + Get(b, "User Id") + ";Pwd=" + Get(b, "Password") + ";";
            }
        }

        private static string Get(DbConnectionStringBuilder b, string key)
        {
            object v;
            return b.TryGetValue(key, out v) ? Convert.ToString(v) : "";
        }

        public override void Open()
        {
            string file = null;
            if (IsJet)
            {
                file = Inner.ConnectionString.Substring("Driver=SQLite3;Database=".Length).TrimEnd(';');
                if (File.Exists(file)) file = null;
            }
            Inner.Open();
            if (file != null)
            {
                string script = Path.ChangeExtension(file, ".sql");
                if (File.Exists(script))
                    foreach (string sql in Regex.Replace(File.ReadAllText(script), "^\\s*--.*$", "", RegexOptions.Multiline).Split(';'))
                        if (sql.Trim().Length > 0)
                            using (var c = new OdbcCommand(sql, Inner)) c.ExecuteNonQuery();
            }
        }

        public override void Close() { Inner.Close(); }
        public override ConnectionState State { get { return Inner.State; } }
        public override string Database { get { return Inner.Database; } }
        public override string DataSource { get { return Inner.DataSource; } }
        public override string ServerVersion { get { return Inner.ServerVersion; } }
        public override void ChangeDatabase(string databaseName) { Inner.ChangeDatabase(databaseName); }
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) { return new OleDbTransaction(this, Inner.BeginTransaction(isolationLevel)); }
        protected override DbCommand CreateDbCommand() { return new OleDbCommand("", this); }
        protected override void Dispose(bool disposing) { if (disposing) Inner.Dispose(); base.Dispose(disposing); }
    }

    public sealed class OleDbTransaction : DbTransaction
    {
        internal readonly OdbcTransaction Inner;
        private readonly OleDbConnection _conn;
        internal OleDbTransaction(OleDbConnection conn, OdbcTransaction inner) { _conn = conn; Inner = inner; }
        public new OleDbConnection Connection { get { return _conn; } }
        protected override DbConnection DbConnection { get { return _conn; } }
        public override IsolationLevel IsolationLevel { get { return Inner.IsolationLevel; } }
        public override void Commit() { Inner.Commit(); }
        public override void Rollback() { Inner.Rollback(); }
    }

    public sealed class OleDbCommand : DbCommand
    {
        private OleDbConnection _conn;
        private OleDbTransaction _tx;
        private readonly OleDbParameterCollection _params = new OleDbParameterCollection();
        private string _text = "";

        public OleDbCommand() { }
        public OleDbCommand(string cmdText) { CommandText = cmdText; }
        public OleDbCommand(string cmdText, OleDbConnection connection) { CommandText = cmdText; _conn = connection; }
        public OleDbCommand(string cmdText, OleDbConnection connection, OleDbTransaction transaction)
        { CommandText = cmdText; _conn = connection; _tx = transaction; }

        public override string CommandText { get { return _text; } set { _text = value ?? ""; } }
        public override int CommandTimeout { get; set; } = 30;
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; } = UpdateRowSource.Both;
        public new OleDbConnection Connection { get { return _conn; } set { _conn = value; } }
        protected override DbConnection DbConnection { get { return _conn; } set { _conn = (OleDbConnection)value; } }
        public new OleDbTransaction Transaction { get { return _tx; } set { _tx = value; } }
        protected override DbTransaction DbTransaction { get { return _tx; } set { _tx = (OleDbTransaction)value; } }
        public new OleDbParameterCollection Parameters { get { return _params; } }
        protected override DbParameterCollection DbParameterCollection { get { return _params; } }
        protected override DbParameter CreateDbParameter() { return new OleDbParameter(); }
        /// <summary>
        /// Cancel and Prepare do nothing here. The real command asks the provider to cancel a
        /// running command or to prepare the statement.
        /// </summary>
        public override void Cancel() { }
        public override void Prepare() { }

        // SQL the Jet engine knows and SQLite spells otherwise.
        private static readonly Regex Len = new Regex(@"\bLEN\s*\(", RegexOptions.IgnoreCase);
        // a table alias in DELETE: Jet takes "DELETE FROM T x WHERE", SQLite wants "AS x"
        private static readonly Regex DeleteAlias = new Regex(@"\bDELETE\s+FROM\s+(\w+)\s+(?!AS\b|WHERE\b)(\w+)\s+WHERE\b", RegexOptions.IgnoreCase);

        private OdbcCommand Build()
        {
            if (_conn == null) throw new InvalidOperationException("ExecuteReader: Connection property has not been initialized.");
            string text = _conn.IsJet ? DeleteAlias.Replace(Len.Replace(_text, "LENGTH("), "DELETE FROM $1 AS $2 WHERE") : _text;
            var c = new OdbcCommand(text, _conn.Inner) { CommandTimeout = CommandTimeout, CommandType = CommandType };
            if (_tx != null) c.Transaction = _tx.Inner;
            foreach (OleDbParameter p in _params) c.Parameters.Add(p.ToOdbc());
            return c;
        }

        private void CopyBack(OdbcCommand c)
        {
            for (int i = 0; i < _params.Count; i++)
                if (_params[i].Direction != ParameterDirection.Input) _params[i].Value = c.Parameters[i].Value;
        }

        public override int ExecuteNonQuery()
        {
            using (var c = Build()) { int n = c.ExecuteNonQuery(); CopyBack(c); return n; }
        }
        public override object ExecuteScalar()
        {
            // Through this reader, so that BLOB and BIGINT columns come back by their declared type (below).
            using (var r = ExecuteReader()) return r.Read() ? r.GetValue(0) : null;
        }
        public new OleDbDataReader ExecuteReader() { return ExecuteReader(CommandBehavior.Default); }
        public new OleDbDataReader ExecuteReader(CommandBehavior behavior) { return new OleDbDataReader(Build().ExecuteReader(behavior)); }
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return ExecuteReader(behavior); }
    }

    public sealed class OleDbParameter : DbParameter
    {
        private object _value;
        private OleDbType? _type;
        private DbType? _dbType;

        public OleDbParameter() { }
        public OleDbParameter(string name, OleDbType dataType) { ParameterName = name; OleDbType = dataType; }
        public OleDbParameter(string name, OleDbType dataType, int size) : this(name, dataType) { Size = size; }

        public override object Value { get { return _value; } set { _value = value; } }
        public override string ParameterName { get; set; } = "";
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override bool IsNullable { get; set; }
        public override int Size { get; set; }
        public override string SourceColumn { get; set; } = "";
        public override bool SourceColumnNullMapping { get; set; }
        public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;
        public override byte Precision { get; set; }
        public override byte Scale { get; set; }

        // As in the real provider, an unset type follows the value (DateTime -> DBTimeStamp, byte[] -> VarBinary).
        public OleDbType OleDbType
        {
            get
            {
                if (_type.HasValue) return _type.Value;
                object v = _value;
                if (v == null || v is DBNull) return OleDbType.VarWChar;
                switch (Type.GetTypeCode(v.GetType()))
                {
                    case TypeCode.Boolean: return OleDbType.Boolean;
                    case TypeCode.Byte: return OleDbType.UnsignedTinyInt;
                    case TypeCode.SByte: return OleDbType.TinyInt;
                    case TypeCode.Int16: return OleDbType.SmallInt;
                    case TypeCode.Int32: return OleDbType.Integer;
                    case TypeCode.Int64: return OleDbType.BigInt;
                    case TypeCode.Single: return OleDbType.Single;
                    case TypeCode.Double: return OleDbType.Double;
                    case TypeCode.Decimal: return OleDbType.Decimal;
                    case TypeCode.DateTime: return OleDbType.DBTimeStamp;
                    case TypeCode.Char: return OleDbType.WChar;
                    case TypeCode.String: return OleDbType.VarWChar;
                }
                if (v is byte[]) return OleDbType.VarBinary;
                if (v is Guid) return OleDbType.Guid;
                return OleDbType.Variant;
            }
            set { _type = value; _dbType = null; }
        }

        public override DbType DbType
        {
            get
            {
                if (_dbType.HasValue) return _dbType.Value;
                switch (OleDbType)
                {
                    case OleDbType.Boolean: return DbType.Boolean;
                    case OleDbType.SmallInt: return DbType.Int16;
                    case OleDbType.Integer: return DbType.Int32;
                    case OleDbType.BigInt: return DbType.Int64;
                    case OleDbType.Single: return DbType.Single;
                    case OleDbType.Double: return DbType.Double;
                    case OleDbType.Currency: return DbType.Currency;
                    case OleDbType.Decimal: case OleDbType.Numeric: return DbType.Decimal;
                    case OleDbType.Date: case OleDbType.DBTimeStamp: return DbType.DateTime;
                    case OleDbType.Binary: case OleDbType.VarBinary: case OleDbType.LongVarBinary: return DbType.Binary;
                    case OleDbType.Guid: return DbType.Guid;
                    default: return DbType.String;
                }
            }
            set
            {
                _dbType = value;
                switch (value)
                {
                    case DbType.Boolean: _type = OleDbType.Boolean; break;
                    case DbType.Int16: _type = OleDbType.SmallInt; break;
                    case DbType.Int32: _type = OleDbType.Integer; break;
                    case DbType.Int64: _type = OleDbType.BigInt; break;
                    case DbType.Double: _type = OleDbType.Double; break;
                    case DbType.Decimal: _type = OleDbType.Decimal; break;
                    case DbType.DateTime: _type = OleDbType.DBTimeStamp; break;
                    case DbType.Binary: _type = OleDbType.VarBinary; break;
                    // DbTypes not listed, such as Single, Currency, Guid, Byte, Date or
                    // AnsiString, become VarWChar here. The real parameter maps them to Single,
                    // Currency, Guid, UnsignedTinyInt, DBDate and VarChar.
                    default: _type = OleDbType.VarWChar; break;
                }
            }
        }
        public override void ResetDbType() { _type = null; _dbType = null; }

        internal OdbcParameter ToOdbc()
        {
            var p = new OdbcParameter { ParameterName = ParameterName, Direction = Direction, Size = Size };
            if (_type.HasValue)
            {
                switch (_type.Value)
                {
                    case OleDbType.Date: case OleDbType.DBTimeStamp: p.OdbcType = OdbcType.DateTime; break;
                    case OleDbType.Binary: case OleDbType.VarBinary: case OleDbType.LongVarBinary: p.OdbcType = OdbcType.VarBinary; break;
                    case OleDbType.BigInt: p.OdbcType = OdbcType.BigInt; break;
                    case OleDbType.Integer: p.OdbcType = OdbcType.Int; break;
                    case OleDbType.Double: p.OdbcType = OdbcType.Double; break;
                    case OleDbType.Boolean: p.OdbcType = OdbcType.Bit; break;
                }
            }
            p.Value = _value ?? DBNull.Value;
            return p;
        }
    }

    public sealed class OleDbParameterCollection : DbParameterCollection
    {
        private readonly List<OleDbParameter> _items = new List<OleDbParameter>();

        public new OleDbParameter this[int index] { get { return _items[index]; } set { _items[index] = value; } }
        /// <summary>
        /// For a name that is not in the collection, IndexOf gives -1, so the list throws
        /// ArgumentOutOfRangeException. The real collection throws IndexOutOfRangeException
        /// instead.
        /// </summary>
        public new OleDbParameter this[string parameterName] { get { return _items[IndexOf(parameterName)]; } set { _items[IndexOf(parameterName)] = value; } }
        /// <summary>
        /// This stub accepts null and accepts a parameter already held by this or another
        /// collection. The real collection throws ArgumentNullException for null and
        /// ArgumentException for a parameter already held.
        /// </summary>
        public OleDbParameter Add(OleDbParameter value) { _items.Add(value); return value; }
        public OleDbParameter AddWithValue(string parameterName, object value) { return Add(new OleDbParameter { ParameterName = parameterName, Value = value }); }
        public override int Add(object value) { _items.Add((OleDbParameter)value); return _items.Count - 1; }
        public override void AddRange(Array values) { foreach (object v in values) Add(v); }
        public override void Clear() { _items.Clear(); }
        public override bool Contains(object value) { return _items.Contains((OleDbParameter)value); }
        public override bool Contains(string value) { return IndexOf(value) >= 0; }
        public override void CopyTo(Array array, int index) { ((ICollection)_items).CopyTo(array, index); }
        public override int Count { get { return _items.Count; } }
        public override IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
        public override int IndexOf(object value) { return _items.IndexOf((OleDbParameter)value); }
        public override int IndexOf(string parameterName) { return _items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase)); }
        public override void Insert(int index, object value) { _items.Insert(index, (OleDbParameter)value); }
        public override bool IsFixedSize { get { return false; } }
        public override bool IsReadOnly { get { return false; } }
        public override bool IsSynchronized { get { return false; } }
        public override void Remove(object value) { _items.Remove((OleDbParameter)value); }
        public override void RemoveAt(int index) { _items.RemoveAt(index); }
        public override void RemoveAt(string parameterName) { _items.RemoveAt(IndexOf(parameterName)); }
        public override object SyncRoot { get { return ((ICollection)_items).SyncRoot; } }
        protected override DbParameter GetParameter(int index) { return _items[index]; }
        protected override DbParameter GetParameter(string parameterName) { return this[parameterName]; }
        protected override void SetParameter(int index, DbParameter value) { _items[index] = (OleDbParameter)value; }
        protected override void SetParameter(string parameterName, DbParameter value) { _items[IndexOf(parameterName)] = (OleDbParameter)value; }
    }

    public sealed class OleDbDataReader : DbDataReader
    {
        private readonly OdbcDataReader _r;
        // The SQLite driver reports BIGINT columns with a type the ODBC reader does not know (-25) and BLOB
        // columns as text: such columns are read by their declared type name.
        private readonly Type[] _types;
        internal OleDbDataReader(OdbcDataReader r)
        {
            _r = r;
            _types = new Type[r.FieldCount];
            for (int i = 0; i < _types.Length; i++)
            {
                string n = r.GetDataTypeName(i).ToLowerInvariant();
                _types[i] = n.StartsWith("bigint") ? typeof(long) : n.Contains("blob") || n.Contains("binary") ? typeof(byte[]) : null;
            }
        }
        public override Type GetFieldType(int i) { return _types[i] ?? _r.GetFieldType(i); }
        public override object GetValue(int i)
        {
            if (_types[i] == null) return _r.GetValue(i);
            try
            {
                if (_types[i] == typeof(long)) return _r.GetInt64(i);
                long n = _r.GetBytes(i, 0, null, 0, 0);
                if (n < 0) return DBNull.Value;
                var b = new byte[n];
                _r.GetBytes(i, 0, b, 0, (int)n);
                return b;
            }
            catch (InvalidCastException) { return DBNull.Value; }
        }
        public override int GetValues(object[] values)
        {
            int n = Math.Min(values.Length, FieldCount);
            for (int i = 0; i < n; i++) values[i] = GetValue(i);
            return n;
        }
        public override object this[int ordinal] { get { return GetValue(ordinal); } }
        public override object this[string name] { get { return GetValue(GetOrdinal(name)); } }
        public override bool IsDBNull(int i) { return GetValue(i) is DBNull; }
        public override long GetInt64(int i) { return Convert.ToInt64(GetValue(i)); }
        public override DataTable GetSchemaTable()
        {
            try { return _r.GetSchemaTable(); }
            catch (ArgumentException)
            {
                // This fallback schema has only five columns and gives every ColumnSize as -1. The
                // real provider's schema table has many more columns and the actual sizes.
                var t = new DataTable("SchemaTable");
                t.Columns.Add("ColumnName", typeof(string)); t.Columns.Add("ColumnOrdinal", typeof(int));
                t.Columns.Add("ColumnSize", typeof(int)); t.Columns.Add("DataType", typeof(Type));
                t.Columns.Add("AllowDBNull", typeof(bool));
                for (int i = 0; i < FieldCount; i++) t.Rows.Add(GetName(i), i, -1, GetFieldType(i), true);
                return t;
            }
        }
        public override int Depth { get { return _r.Depth; } }
        public override int FieldCount { get { return _r.FieldCount; } }
        public override bool HasRows { get { return _r.HasRows; } }
        public override bool IsClosed { get { return _r.IsClosed; } }
        public override int RecordsAffected { get { return _r.RecordsAffected; } }
        public override bool GetBoolean(int i) { return _r.GetBoolean(i); }
        public override byte GetByte(int i) { return _r.GetByte(i); }
        public override long GetBytes(int i, long o, byte[] b, int bo, int l) { return _r.GetBytes(i, o, b, bo, l); }
        public override char GetChar(int i) { return _r.GetChar(i); }
        public override long GetChars(int i, long o, char[] b, int bo, int l) { return _r.GetChars(i, o, b, bo, l); }
        public override string GetDataTypeName(int i) { return _r.GetDataTypeName(i); }
        public override DateTime GetDateTime(int i) { return _r.GetDateTime(i); }
        public override decimal GetDecimal(int i) { return _r.GetDecimal(i); }
        public override double GetDouble(int i) { return _r.GetDouble(i); }
        public override IEnumerator GetEnumerator() { return new DbEnumerator(this); }
        public override float GetFloat(int i) { return _r.GetFloat(i); }
        public override Guid GetGuid(int i) { return _r.GetGuid(i); }
        public override short GetInt16(int i) { return _r.GetInt16(i); }
        public override int GetInt32(int i) { return _r.GetInt32(i); }
        public override string GetName(int i) { return _r.GetName(i); }
        public override int GetOrdinal(string name) { return _r.GetOrdinal(name); }
        public override string GetString(int i) { return _r.GetString(i); }
        public override bool NextResult() { return _r.NextResult(); }
        public override bool Read() { return _r.Read(); }
        public override void Close() { _r.Close(); }
    }

    public sealed class OleDbDataAdapter : DbDataAdapter, IDbDataAdapter
    {
        public OleDbDataAdapter() { }
        public OleDbDataAdapter(OleDbCommand selectCommand) { SelectCommand = selectCommand; }
        public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection)
        { SelectCommand = new OleDbCommand(selectCommandText, selectConnection); }

        // filling from an ADO Recordset (a COM object) is not to be had here
        public int Fill(DataTable dataTable, object ADODBRecordSet) { throw new NotSupportedException("ADO Recordset"); }
        public int Fill(DataSet dataSet, object ADODBRecordSet, string srcTable) { throw new NotSupportedException("ADO Recordset"); }
        private OleDbCommand _select, _insert, _update, _delete;
        public new OleDbCommand SelectCommand { get { return _select; } set { _select = value; } }
        public new OleDbCommand InsertCommand { get { return _insert; } set { _insert = value; } }
        public new OleDbCommand UpdateCommand { get { return _update; } set { _update = value; } }
        public new OleDbCommand DeleteCommand { get { return _delete; } set { _delete = value; } }
        IDbCommand IDbDataAdapter.SelectCommand { get { return _select; } set { _select = (OleDbCommand)value; } }
        IDbCommand IDbDataAdapter.InsertCommand { get { return _insert; } set { _insert = (OleDbCommand)value; } }
        IDbCommand IDbDataAdapter.UpdateCommand { get { return _update; } set { _update = (OleDbCommand)value; } }
        IDbCommand IDbDataAdapter.DeleteCommand { get { return _delete; } set { _delete = (OleDbCommand)value; } }
    }
}
