' Font name, size and style constants shared by the UI controls.
Imports System.Drawing
Public Class EPOconst
    Public Const FONT_NAME = "Microsoft Sans Serif"
    Public Const FONT_SIZE As Single = 8
    Public Const FONT_STYLE As Drawing.FontStyle = Drawing.FontStyle.Regular
End Class
