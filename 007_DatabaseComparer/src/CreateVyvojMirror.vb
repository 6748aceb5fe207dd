Imports O.DATABASE

Partial Public Class CreateVyvojMirror
    Private cTCH As cTableCheck

    ''' <summary>
    ''' Non-generic table: Add throws on a duplicate key, and values need casting.
    ''' </summary>
    Private hTCH As New Hashtable
    Private hICH As New Hashtable

    Private a As New ArrayList

    ''' <summary>
    ''' Fills hTCH with the expected columns of every table (the tables of the server schema script)
    ''' and returns it. Each line: the table name, then "COLUMN TYPE" or "COLUMN TYPE(length)" in
    ''' column order. Types are the DATA_TYPE names of information_schema, so matching columns
    ''' compare equal.
    ''' </summary>
    Public Function Check() As Hashtable
        Dim t As String() = {
        }
        For Each s As String In t
            Dim p As String() = s.Split(","c)
            a = New ArrayList
            For i As Integer = 1 To p.Length - 1
                Dim c As String() = p(i).Trim.Split(" "c, "("c, ")"c)
                cTCH = New cTableCheck
                cTCH.TableName = p(0)
                cTCH.ColumnName = c(0)
                cTCH.ColumnType = c(1)
                cTCH.ColumnLen = If(c.Length > 2, CDbl(c(2)), -1)
                a.Add(cTCH)
            Next
            hTCH.Add(p(0), a)
        Next
        Return hTCH
    End Function
End Class
