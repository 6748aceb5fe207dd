''' <summary>
''' Displays text in an editor control and saves it to a file, remembering the file name between
''' saves. Save writes to the remembered name, or falls back to Save As when no name is known. Save
''' As asks the user for a path and adopts it as the new name. Both raise Saved with the path that
''' was written.
''' </summary>
Public Class frmResult
    Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.myClick
        Me.Close()
    End Sub

    Private Sub frmResult_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Dim pFileName As String
    Public Property FileName() As String
        Get
            Return pFileName
        End Get
        Set(ByVal Value As String)
            pFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' The text goes into the inner rtx control of richResult, and xFileName becomes the default
    ''' target for Save.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal xFileName As String)
        InitializeComponent()

        richResult.rtx.Text = Text
        pFileName = xFileName

    End Sub

    Private Sub lblSave_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves the remembered name unchanged, writes nothing and raises no event.
    ''' </summary>
    Private Sub btnSaveAS_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAS.myClick
        Dim myResult As DialogResult
        Dim myDialog As New SaveFileDialog
        myDialog.DefaultExt = "*.xsl"
        myDialog.Filter = "XSL files (*.xsl)|*.xsl;|All files (*.*)|*.*"
        myResult = myDialog.ShowDialog
        If myResult = DialogResult.OK Then
            richResult.SaveSTREAM1(myDialog.FileName)
            ' Adopting the chosen path means later Save clicks overwrite this file without asking
            ' again.
            pFileName = myDialog.FileName
            RaiseEvent Saved(pFileName)
        End If
    End Sub
    Event Saved(ByVal FileName As String)
    Private Sub btnSave_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.myClick
        If pFileName IsNot Nothing AndAlso pFileName.Length > 0 Then
            richResult.SaveSTREAM1(pFileName)
            RaiseEvent Saved(pFileName)
        Else
            ' The handler ignores its arguments, so Nothing is passed for both.
            btnSaveAS_myClick(Nothing, Nothing)
        End If

    End Sub
End Class
