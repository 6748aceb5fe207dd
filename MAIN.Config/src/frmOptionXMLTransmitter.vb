' A settings form that fills its controls from one row of an options DataSet and writes their
' values back to config\options.xml. Load first sets which fields are enabled, then calls
' LoadOptions, then puts defaults into empty paths, the timeout and the editor field. LoadOptions
' and SaveConfig walk the same tab pages and map each control to the column named after it. Text
' boxes tagged "Decrypt" go through myCode.makeCode: decoded on load and encoded on save. Saving
' happens only after the user confirms, and the form closes afterwards whatever the answer.
Imports MAIN.SECURE
Imports MAIN.VAR
Imports MAIN.UI
Imports SharedVariables = MAIN.VAR.SharedVariables

Public Class frmOptionXMLTransmitter

    Private Sub frmOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not DesignMode Then
            ' Sets the editor field's enabled state from the checkbox's designer value before any
            ' options are loaded.
            Call saveChboxUseRegister_CheckedChanged(Nothing, Nothing)
            Call LoadOptions()
            If savetxtHttp.FileName = "" Then savetxtHttp.FileName = "XML\"
            If savetxtXML.FileName = "" Then savetxtXML.FileName = "XML\"
            If savetxtLog.FileName = "" Then savetxtLog.FileName = "Log\"
            If savenumTimeOut.Value = "" Then savenumTimeOut.Value = 0
            ' A zero timeout becomes 10, so a missing or failed setting gives 10 rather than 0,
            ' and any error reading Value also falls back to 10.
            Try
                If savenumTimeOut.Value = 0 Then savenumTimeOut.Value = 10
            Catch

                savenumTimeOut.Value = 10
            End Try
            If saveTxtXMLeditor.FileName = "" Then saveTxtXMLeditor.FileName = "notepad.exe"
            ' Runs the firewall handler directly so the proxy fields match the loaded checkbox
            ' state.
            Call saveChboxUseFireWall_CheckedChanged(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Makes the direct child control named panelName visible and hides every other direct child
    ''' whose name starts with "panel"; other controls are left as they are. If no name matches, all
    ''' panels end up hidden.
    ''' </summary>
    Public Sub ChangeVisible(ByVal panelName As String)
        Dim objPanel As Control

        For Each objPanel In Me.Controls
            If objPanel.Name = panelName Then
                objPanel.Visible = True
            ElseIf objPanel.Name.StartsWith("panel") Then
                objPanel.Visible = False
            End If
        Next
    End Sub

    Private Sub LoadOptions()
        ' All settings live in the first row of the first table, and an empty table makes Rows(0)
        ' throw.
        Dim optionDataset As DataSet = options.GetTable(Nothing)
        Dim drResult As DataRow = optionDataset.Tables(0).Rows(0)


        ' Only controls placed directly on a tab page are visited, so controls inside nested
        ' containers are neither loaded nor saved.
        For Each obTabPage As TabPage In LorvatroTabControl1.TabPages
            For Each myControl As Object In obTabPage.Controls
                ' myControl is typed Object, so Name, Text, value and checked are late-bound, and
                ' the column is looked up by the upper-cased control name.
                If myControl.Name.StartsWith("save") Then
                    If TypeOf (myControl) Is EPOtextbox Then
                        Try
                            ' The tag is compared case-insensitively, so a tag of "decrypt" also
                            ' selects decoding.
                            Select Case UCase(myControl.tag)
                                Case UCase("Decrypt")
                                    myControl.Text = myCode.makeCode(drResult.Item(UCase(myControl.name)), myCode.enm.DeCodeIt)
                                Case Else
                                    myControl.Text = CStr(drResult.Item(UCase(myControl.name)))
                            End Select
                        Catch
                            ' A missing column or a failed conversion leaves the box empty instead
                            ' of stopping the load.
                            myControl.Text = ""
                        End Try
                    ElseIf TypeOf (myControl) Is NumericUpDown Then
                        Try
                            myControl.value = CDbl(drResult.Item(UCase(myControl.name)))
                        Catch
                            myControl.value = 0
                        End Try
                    ElseIf TypeOf (myControl) Is EPOcheckbox Then
                        Try
                            myControl.checked = drResult.Item(UCase(myControl.name))
                        Catch
                            ' Zero converts to False, so a failure leaves the box unchecked.
                            myControl.checked = 0
                        End Try
                    ElseIf TypeOf (myControl) Is LORVATROFind Then
                        Try
                            myControl.FileName = drResult.Item(UCase(myControl.name))
                        Catch
                            myControl.FileName = ""
                        End Try
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' The proxy host, user and password fields are editable only while the firewall box is
    ''' checked.
    ''' </summary>
    Private Sub saveChboxUseFireWall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveChboxUseFireWall.CheckedChanged
        If saveChboxUseFireWall.Checked = True Then
            savetxtfireHost.Enabled = True
            savetxtproxyUser.Enabled = True
            savetxtproxyPass.Enabled = True
        Else
            savetxtfireHost.Enabled = False
            savetxtproxyUser.Enabled = False
            savetxtproxyPass.Enabled = False
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.myClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Close runs after both answers and after a failed save, so unsaved edits are dropped on No.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.myClick
        Dim msg As New msgboxLORVATRO(msgboxLORVATRO.dlg.YesNo, "Save changes?", SharedVariables.ApplicationName)
        If msg.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            Try
                Call SaveConfig()
            Catch
                ' Err.Description carries the message of the exception raised inside SaveConfig.
                Dim errMsg As New msgboxLORVATRO(msgboxLORVATRO.dlg.OkOnly, "Saving was not successfull!" & vbCrLf & Err.Description, SharedVariables.ApplicationName)
                errMsg.ShowDialog()
            End Try
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-reads the options table and copies each control's value into row 0, marking a change
    ''' whenever a value differs or a column is new.
    ''' </summary>
    Private Sub SaveConfig()
        Dim optionDataset As DataSet = options.GetTable(Nothing)
        Dim boolToSave As Boolean = False
        Dim myValueToSave As String = Nothing
        Dim myDt As DataTable = optionDataset.Tables(0)
        For Each obTabPage As TabPage In LorvatroTabControl1.TabPages
            ' Unlike LoadOptions, this loop does not check for the "save" name prefix, so every
            ' control of a listed type is stored under its own name.
            For Each myControl As Object In obTabPage.Controls
                ' Reset for each control, so a control of an unlisted type leaves Nothing and is
                ' skipped below.
                myValueToSave = Nothing

                If TypeOf (myControl) Is EPOtextbox Then
                    Select Case UCase(myControl.tag)
                        Case UCase("Decrypt")
                            myValueToSave = myCode.makeCode(myControl.Text, myCode.enm.CodeIt)
                            boolToSave = True
                        Case Else
                            myValueToSave = myControl.Text
                            boolToSave = True
                    End Select
                ElseIf TypeOf (myControl) Is NumericUpDown Then
                    ' Numbers and booleans become strings here, so a checked box is stored as
                    ' "True" and 10 is stored as "10".
                    myValueToSave = myControl.value
                    boolToSave = True
                ElseIf TypeOf (myControl) Is EPOcheckbox Then
                    myValueToSave = myControl.checked
                    boolToSave = True
                ElseIf TypeOf (myControl) Is LORVATROFind Then
                    myValueToSave = myControl.FileName
                    boolToSave = True
                End If

                If Not myValueToSave Is Nothing Then
                    ' A control with no matching column gets a new column, and its value goes
                    ' straight into row 0.
                    If Not myDt.Columns.Contains(myControl.name) Then
                        myDt.Columns.Add(myControl.name)
                        myDt.Rows(0).Item(myControl.name) = myValueToSave
                        boolToSave = True
                    Else
                        ' IsDBNull is tested first with OrElse, so the <> comparison never runs on
                        ' a null cell.
                        If IsDBNull(myDt.Rows(0).Item(myControl.name)) OrElse myDt.Rows(0).Item(myControl.name) <> myValueToSave Then
                            myDt.Rows(0).Item(myControl.name) = myValueToSave
                            boolToSave = True
                        End If
                    End If

                End If
            Next
        Next

        ' Every listed control type sets boolToSave, so the file is written whenever at least one
        ' such control exists, even if no value changed.
        If boolToSave = True Then

            ' Overwrites the whole DataSet as XML. ApplicationDir is joined by plain
            ' concatenation, so it must end with a path separator.
            optionDataset.WriteXml(SharedVariables.ApplicationDir & "config\options.xml")
        End If
        myDt = Nothing
    End Sub

    ''' <summary>
    ''' Lets the user pick an .exe for the XML editor field. If the dialog is cancelled, FileName
    ''' stays empty, File.Exists returns False and the error message is shown.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim openFD As OpenFileDialog = New OpenFileDialog
        With openFD
            .CheckFileExists = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = "exe"
            .Filter = "*.exe | *.exe"
            .ShowDialog()
            If System.IO.File.Exists(.FileName) = False Then
                Dim msg As New msgboxLORVATRO(msgboxLORVATRO.dlg.OkOnly, "Wrong load file name.", SharedVariables.ApplicationName)
                msg.ShowDialog()
                Exit Sub
            Else
                saveTxtXMLeditor.Text = .FileName
            End If
        End With
    End Sub

    ''' <summary>
    ''' Also called from Load with Nothing arguments. The editor path and its label are enabled only
    ''' while the box is checked.
    ''' </summary>
    Private Sub saveChboxUseRegister_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveChboxUseRegister.CheckedChanged
        If saveChboxUseRegister.Checked = True Then
            saveTxtXMLeditor.Enabled = True
            Label2.Enabled = True
        Else
            saveTxtXMLeditor.Enabled = False
            Label2.Enabled = False
        End If
        saveTxtXMLeditor.Refresh()
    End Sub

    ''' <summary>
    ''' Puts the selected folder into the XML path field. Cancelling leaves the field unchanged, and
    ''' new folders cannot be created from the dialog.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim FolderBrowserDialog1 As New FolderBrowserDialog

        ' Do not allow the user to create new folders via the FolderBrowserDialog1.
        FolderBrowserDialog1.ShowNewFolderButton = False

        ' Show the FolderBrowserDialog1.
        Dim DLGresult As DialogResult = FolderBrowserDialog1.ShowDialog()
        If DLGresult = Windows.Forms.DialogResult.OK Then
            savetxtXML.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Same as the XML folder picker, but fills the Http path field.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Dim FolderBrowserDialog1 As New FolderBrowserDialog

        ' Do not allow the user to create new folders via the FolderBrowserDialog1.
        FolderBrowserDialog1.ShowNewFolderButton = False

        ' Show the FolderBrowserDialog1.
        Dim DLGresult As DialogResult = FolderBrowserDialog1.ShowDialog()
        If DLGresult = Windows.Forms.DialogResult.OK Then
            savetxtHttp.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnColorXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dialogColor As New ColorDialog
        With dialogColor
            .FullOpen = True
            .ShowDialog()
        End With
    End Sub

    Private Sub btnColorWSDL_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dialogColor As New ColorDialog
        With dialogColor
            .FullOpen = True
            .ShowDialog()
        End With
    End Sub

    Private Sub btnColorOther_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dialogColor As New ColorDialog
        With dialogColor
            .FullOpen = True
            .ShowDialog()
        End With
    End Sub

    Private Sub saveChboxHtmlEncoding_myCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
