' Index kinds for cTableCheck; the index scan sets only None or Primary.
Namespace Global.O.VAR
Public Enum eIndexType
    None = 0
    Primary = 1
    Fulltext = 2
    Unique = 3
End Enum
End Namespace
