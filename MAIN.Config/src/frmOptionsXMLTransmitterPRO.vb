' Lets the user edit options on a form and save them to config\options.xml under the application
' directory. On load, the checkbox is restored from the stored options. On save, a Yes/No dialog
' runs first, then SaveConfig copies each control whose name starts with "save" into row 0 of the
' options table. The file is written only when something changed, and the form closes after either
' button.
Imports MAIN.SECURE
Imports MAIN.UI
Imports MAIN.VAR
Imports SharedVariables = MAIN.VAR.SharedVariables

Partial Public Class frmOptionsXMLTransmitterPRO

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The form closes whether the user answers Yes or No and whether saving worked. A failure only
    ''' shows Err.Description in an OK dialog, so unsaved edits are dropped.
    ''' </summary>
    Private Sub btnSave_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.myClick
        Dim dlgResult As MsgBoxResult

        dlgResult = New MAIN.UI.msgboxLORVATRO(MAIN.UI.msgboxLORVATRO.dlg.YesNo, "Save changes?", SharedVariables.ApplicationName).ShowDialog
        If dlgResult = MsgBoxResult.Yes Then
            Try
                SaveConfig()
            Catch
                Dim msgError As New MAIN.UI.msgboxLORVATRO(MAIN.UI.msgboxLORVATRO.dlg.OK, "Saving was not successfull!" & vbCrLf & Err.Description, SharedVariables.ApplicationName)
                msgError.ShowDialog()
            End Try
        End If
        Me.Close()
    End Sub
    Private Sub frmOptionsXMLTransmitterPRO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lookup uses the control's own name, and the box is checked only when the stored text
        ' is exactly "True", which is how SaveConfig writes a checked box. Any other value,
        ' including "true", leaves it unchecked.
        saveChboxUseLogin.Checked = (options.returnValue(saveChboxUseLogin.Name) = "True")
    End Sub
    Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.myClick
        Me.Close()
    End Sub
    ''' <summary>
    ''' Only controls whose names start with "save" and that sit directly on the form
    ''' are read. All values go into row 0 of the options table as strings. For example, a checked
    ''' EPOcheckbox is stored as "True".
    ''' </summary>
    Private Sub SaveConfig()
        Dim objDs As DataSet = options.GetTable(Nothing)
        Dim allToSave As Boolean = False
        Dim objctl As Object
        Dim objField As String = Nothing
        Dim objTable As DataTable
        objTable = objDs.Tables(0)

                For Each objctl In Me.Controls
                    If objctl.Name.StartsWith("save") Then
                        If TypeOf objctl Is MAIN.UI.EPOtextbox Then
                            ' The tag test ignores case, so "decrypt" also sends the text through
                            ' myCode.makeCode in Encrypt mode before it is stored.
                            If UCase(objctl.tag) = UCase("Decrypt") Then
                                objField = myCode.makeCode(objctl.Text, myCode.enm.Encrypt)
                            Else
                                objField = objctl.Text
                            End If
                        ElseIf TypeOf objctl Is NumericUpDown Then
                            objField = objctl.value
                        ElseIf TypeOf objctl Is MAIN.UI.EPOcheckbox Then
                            objField = objctl.checked
                        End If
                        If objField IsNot Nothing Then

                            ' A control name with no matching column gets a new column, its value
                            ' goes into row 0, and the data set is marked for writing.
                            If objTable.Columns.Contains(objctl.name) = False Then
                                objTable.Columns.Add(objctl.name)
                                objTable.Rows(0).Item(objctl.name) = objField
                                allToSave = True

                            ElseIf objTable.Rows(0).Item(objctl.name) <> objField Then
                                ' An existing column is overwritten, and a write is triggered,
                                ' only when its stored value differs from the control's current
                                ' value.
                                objTable.Rows(0).Item(objctl.name) = objField
                                allToSave = True

                            End If
                        End If
                    End If
                Next

        ' When no column was added and every value matched, the file is left as it was.
        If allToSave Then objDs.WriteXml(SharedVariables.ApplicationDir & "config\options.xml")
        objTable = Nothing
    End Sub

End Class
