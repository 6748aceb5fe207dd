' Lets the user view and edit application options stored in the first row of the first table
' returned by options.GetTable, matching each form control to a column by the control's name. On
' load, controls whose names start with "save" are filled from their columns. On save, every
' textbox, numeric, checkbox and file-finder control is read back, missing columns are added, and
' the whole DataSet is written to config\options.xml under the application directory. Both paths
' assume the table already has a row 0.
Imports System.Xml

Public Class frmXMLOfficeOption

    ''' <summary>
    ''' The options are written before OK is returned, so a caller that sees OK can reload them from
    ''' disk.
    ''' </summary>
    Private Sub btnSave_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.myClick
        SaveConfig()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub SaveConfig()
        Dim opt As DataSet = options.GetTable(Nothing)

        Dim save As Boolean = False

        Dim svalue As String = Nothing
        With opt.Tables(0)
            ' Unlike LoadOptions, there is no "save" name filter here, so every control of these
            ' four types is stored as a column. The flag is also set for each matched control, so
            ' the file is written whenever the form holds any of them.
            For Each obj As Object In Me.Controls
                svalue = Nothing
                If TypeOf obj Is MAIN.UI.EPOtextbox Then
                    svalue = obj.Text
                    save = True
                ElseIf TypeOf obj Is NumericUpDown Then
                    svalue = obj.value
                    save = True
                ElseIf TypeOf obj Is MAIN.UI.EPOcheckbox Then
                    svalue = obj.checked
                    save = True
                ElseIf TypeOf obj Is MAIN.UI.LORVATROFind Then
                    svalue = obj.FileName
                    save = True
                End If
                If svalue IsNot Nothing Then
                    ' DataTable column lookup by name ignores case, so this finds the same columns
                    ' that LoadOptions reads through UCase.
                    If Not .Columns.Contains(obj.name) Then
                        .Columns.Add(obj.name)
                        .Rows.Item(0).Item(obj.name) = svalue
                        save = True
                    Else
                        ' Only values that differ from the stored row are copied back into it.
                        If .Rows.Item(0).Item(obj.name) <> svalue Then
                            .Rows.Item(0).Item(obj.name) = svalue
                            save = True
                        End If
                    End If
                End If
            Next

            If save Then opt.WriteXml(MAIN.VAR.SharedVariables.ApplicationDir & "config\options.xml")
        End With

    End Sub

    ''' <summary>
    ''' Closes without writing anything to the options file.
    ''' </summary>
    Private Sub btnCancel_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.myClick
        Me.Close()
    End Sub

    Private Sub frmXMLOfficeOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadOptions()
    End Sub

    Private Sub LoadOptions()
        Dim opt As DataSet = options.GetTable(Nothing)
        If opt Is Nothing Then Exit Sub
        With opt.Tables(0)
            Dim row As DataRow = opt.Tables(0).Rows(0)
            For Each obj As Object In Me.Controls
                If obj.Name.StartsWith("save") Then
                    If TypeOf obj Is MAIN.UI.EPOtextbox Then
                        ' A missing column, a DBNull or a failed conversion lands in the Catch,
                        ' which sets an empty, zero or unchecked default, so a partial options
                        ' file still loads.
                        Try
                            obj.Text = CStr(row.Item(UCase(obj.name)))
                        Catch
                            obj.Text = ""
                        End Try
                    ElseIf TypeOf obj Is NumericUpDown Then
                        Try
                            obj.value = CDbl(row.Item(UCase(obj.name)))
                        Catch
                            obj.value = 0
                        End Try
                    ElseIf TypeOf obj Is MAIN.UI.EPOcheckbox Then
                        Try
                            obj.checked = row.Item(UCase(obj.name))
                        Catch
                            obj.checked = 0
                        End Try
                    ElseIf TypeOf obj Is MAIN.UI.LORVATROFind Then
                        Try
                            obj.FileName = row.Item(UCase(obj.name))
                        Catch
                            obj.FileName = ""
                        End Try
                    End If
                End If
            Next
        End With
    End Sub

End Class
