Imports O.DATABASE

Partial Public Class CreateVyvojMirror
    Private cTCH As cTableCheck

    ''' <summary>
    ''' Non-generic table: Add throws on a duplicate key, and values need casting.
    ''' </summary>
    Private hTCH As New Hashtable
    Private hICH As New Hashtable

    Private a As New ArrayList
End Class
