''' <summary>
''' Form that takes a column list in its constructor, keeps it in pColumns for LoadColumns, and
''' closes when the OK button raises its myClick event.
''' </summary>
Public Class frmColumnsVisible
    Dim pColumns As New ArrayList
    Public Sub New(ByVal Columns As ArrayList)
        InitializeComponent()
        pColumns = Columns
        LoadColumns()
    End Sub

    Private Sub btnOK_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        Me.Close()
    End Sub

    Private Sub LoadColumns()
        Dim Column As New DataGridViewTextBoxColumn
        For i As Integer = 0 To pColumns.Count - 1
            Column = New DataGridViewTextBoxColumn
        Next
    End Sub
End Class
