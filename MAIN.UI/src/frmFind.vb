''' <summary>
''' A find dialog that turns its checkbox choices into a RichTextBoxFinds flag set and raises the
''' Shared myFind event with the search text, the stored target name and those flags. Load restores
''' the direction, case and whole-word choices from ClassSharedVariables, and each search writes
''' them back, so they carry over to the next instance of the dialog. Pressing Enter runs the same
''' search handler as the find button. Empty search text raises nothing.
''' </summary>
Public Class frmFind
    Inherits frmUI
    ''' <summary>
    ''' Target name from the constructor, passed unchanged in every myFind event.
    ''' </summary>
    Private pRtxtName As String
    Public Sub New(ByVal rtxtName As String)

        pRtxtName = rtxtName
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Shared, so subscribers receive searches from any instance without holding a reference to it.
    ''' </summary>
    Public Shared Event myFind(ByVal str As String, ByVal rtxt As String, ByVal options As RichTextBoxFinds)

    Private Sub btnLORVATROEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLORVATROEnd.myClick
        Me.Close()
    End Sub

    Private Sub btnLorvaTroFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLorvaTroFind.myClick

        If comFind1.Text = "" Then
            Exit Sub
        End If
        Dim ooption As RichTextBoxFinds = RichTextBoxFinds.None
        If chCase.checkState = True Then
            ooption = ooption Or RichTextBoxFinds.MatchCase
        End If
        If chDown.checkState = True Then
            ooption = ooption And Not RichTextBoxFinds.Reverse
        End If
        ' Up is tested after Down, so if both are checked the result includes Reverse.
        If chUp.checkState = True Then
            ooption = ooption Or RichTextBoxFinds.Reverse
        End If
        If chWhole.checkState = True Then
            ooption = ooption Or RichTextBoxFinds.WholeWord
        End If
        ClassSharedVariables.findDown = chDown.checkState
        ClassSharedVariables.findMatch = chCase.checkState
        ClassSharedVariables.findWhole = chWhole.checkState
        ' Every search appends its text, so repeated searches add duplicates.
        ClassSharedVariables.comFind.Items.Add(comFind1.Text)
        RaiseEvent myFind(comFind1.Text, pRtxtName, ooption)
    End Sub

    Private Sub frmFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.btnLorvaTroFind_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.chDown.Checked = ClassSharedVariables.findDown
        Me.chCase.Checked = ClassSharedVariables.findMatch
        Me.chWhole.Checked = ClassSharedVariables.findWhole
        comFind1.Focus()
        comFind1.Select()
    End Sub
End Class
