Public Enum eMode
    Mixed = 0
    Online = 1
    Offline = 2
    ''' <summary>
    ''' Handled exactly like Offline in every branch of myOLEDB.
    ''' </summary>
    OfflinePernament = 3
End Enum
