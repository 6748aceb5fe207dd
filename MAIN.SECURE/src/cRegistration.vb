''' <summary>
''' One row of the registrations table, as frmGridRegistration binds it to its grid (NAME and
''' ORGANIZATION spelled as its column styles map them).
''' </summary>
Public Class cRegistration
    Public Property NAME As String
    Public Property Address As String
    Public Property City As String
    Public Property Email As String
    Public Property LORVATRO1 As String
    Public Property LORVATRO2 As String
    Public Property LORVATRO3 As String
    Public Property Licence As String
    Public Property Modul As String
    Public Property ORGANIZATION As String
    Public Property Phone As String
    Public Property Product As String
    Public Property Zip As String
End Class
