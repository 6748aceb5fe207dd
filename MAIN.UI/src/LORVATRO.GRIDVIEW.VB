Public Class EPOgridView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        EPOproperty()

    End Sub

    Public Sub EPOproperty()
        Try
            With Me
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = True
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
                .BackgroundColor = Color.Gainsboro
                .BorderStyle = BorderStyle.None

                .Location = New System.Drawing.Point(0, 0)
                .MultiSelect = False
                .RowHeadersWidth = 10
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            End With
        Catch
        End Try
    End Sub

    ReadOnly Property MyWidth() As Integer
        Get
            Return Me.Width - 20
        End Get
    End Property

    Private Sub EPOgridView_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellDoubleClick
        Try
            If Me.Columns.Item(e.ColumnIndex).Name.ToUpper = "EMAIL" Then
                Dim ss As String = "mailto:" & Me.Item(e.ColumnIndex, e.RowIndex).Value.ToString()
                System.Diagnostics.Process.Start(ss)
            End If
        Catch
        End Try
    End Sub

    Private Sub EPOgridView_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Me.ColumnHeaderMouseClick

    End Sub

    Private Sub EPOgridView_ColumnHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Me.ColumnHeaderMouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Columns(e.ColumnIndex).Visible = False
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then

        End If
    End Sub

    Private Sub EPOgridView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Me.DataError
        Try

        Catch ex As Exception
        End Try
    End Sub

    Private Sub EPOgridView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If Me.CurrentCell IsNot Nothing Then
            RaiseEvent OnColumnChange(sender, Me.Columns(Me.CurrentCell.ColumnIndex).Name)
        End If

    End Sub

    Private Sub EPOgridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Insert Then
            RaiseEvent onIns(sender, e)
        ElseIf e.KeyCode = Keys.Delete Then
            RaiseEvent onDel(sender, e)
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            RaiseEvent onPast(sender, e)
        End If

    End Sub

    Public Event onIns(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event onDel(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event onPast(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event OnColumnChange(ByVal sender As Object, ByVal e As String)

End Class
