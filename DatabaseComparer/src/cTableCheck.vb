''' <summary>
''' Holds one column or index-column entry that both schema maps carry, with name, type, length,
''' table and index kind, and compares entries by ColumnName.
''' </summary>
Public Class cTableCheck
    Private pColumnName As String
    Private pColumnLen As Integer
    Private pColumnType As String
    Private pIndexName As String
    Private pTableName As String
    Private pIndexType As eIndexType = eIndexType.None

    Public Property IndexName() As String
        Get
            Return pIndexName
        End Get
        Set(ByVal Value As String)
            pIndexName = Value
        End Set
    End Property
    Public Property IndexType() As eIndexType
        Get
            Return pIndexType
        End Get
        Set(ByVal Value As eIndexType)
            pIndexType = Value
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return pTableName
        End Get
        Set(ByVal Value As String)
            pTableName = Value
        End Set
    End Property
    Public Property ColumnType() As String
        Get
            Return pColumnType
        End Get
        Set(ByVal Value As String)
            pColumnType = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as Double but stored as Integer.
    ''' </summary>
    Public Property ColumnLen() As Double
        Get
            Return pColumnLen
        End Get
        Set(ByVal Value As Double)
            ' CInt throws when the value is outside Integer range, for example 4294967295, and the
            ' length then becomes -1, the same "no length" marker used for NULL lengths.
            Try
                pColumnLen = CInt(Value)
            Catch
                pColumnLen = -1
            End Try
        End Set
    End Property
    Public Property ColumnName() As String
        Get
            Return pColumnName
        End Get
        Set(ByVal Value As String)
            pColumnName = Value
        End Set
    End Property
End Class
