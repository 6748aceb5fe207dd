' Reads every row of the registration table over OleDb into cRegistration objects, binds that
' ArrayList to the rtxtSendHttpHeader grid and styles its first two columns, while Notes writes
' one row to the notes table. Loading starts from the form's Load event. Each method opens its own
' connection and closes it in a Finally block, so no connection is shared between them. Both
' buttons only close the form.
Imports system.Data.OleDb
''' <summary>
''' Lists rows of LORVATRO_XMLTransmitter_registration in the grid and stores notes in
''' LORVATRO_XMLTransmitter_NOTES.
''' </summary>
Public Class frmGridRegistration
    Inherits MAIN.UI.frmUI

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

#Region " My declaration "

    Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.myClick
        Me.Close()
    End Sub

    Private Sub btnOK_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        Me.Close()
    End Sub

#End Region

    Private Sub frmGridRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDATA()
    End Sub

    Private Sub LoadDATA()
        Dim oDBCon As OleDbConnection = New OleDbConnection ' connection object
        Dim oCmd As OleDbCommand = New OleDbCommand ' command object
        Dim objArrayList As ArrayList ' list object
        Dim objLista As cRegistration ' custom class
        Dim reader As OleDbDataReader ' data reader object
        Dim SQL As String ' string for sql command

        objArrayList = New ArrayList
        Try
            ' The server name comes from application settings, while the catalog and login are
            ' fixed in the string.
            oDBCon.ConnectionString = "Provider=SQLOLEDB;Data Source=" & My.Settings.RegistrationServer & ";Initial Catalog=LORVATRO;User Id=LORVATRO;Password=<password>;"

            oDBCon.Open()
            oCmd.Connection = oDBCon

            SQL = " SELECT * FROM LORVATRO_XMLTransmitter_registration"
            oCmd.CommandText = SQL
            ' The reader is not closed on its own; closing the connection in Finally ends it.
            reader = oCmd.ExecuteReader

            ' Each row becomes a new cRegistration, so the list holds one object per row, in
            ' reader order.
            Do While reader.Read = True
                objLista = New cRegistration
                objLista.Name = reader("TXTNAME")
                objLista.Address = reader("TXTADDRESS")
                objLista.City = reader("TXTCITY")
                objLista.Email = reader("TXTEMAIL")

                objLista.LORVATRO1 = reader("LORVATRO1")
                objLista.LORVATRO2 = reader("LORVATRO2")
                objLista.LORVATRO3 = reader("LORVATRO3")
                objLista.Licence = reader("LICENCE")
                objLista.Modul = reader("MODUL")
                objLista.Organization = reader("TXTORGANIZATION")
                objLista.Phone = reader("TXTPHONE")
                objLista.Product = reader("PRODUCT")
                objLista.Zip = reader("TXTZIP")

                objArrayList.Add(objLista)
            Loop

        Catch
            ' Any failure while reading shows the message and leaves without binding the grid;
            ' Finally still closes the connection before the exit.
            MsgBox(Err.Description)
            Exit Sub
        Finally
            oDBCon.Close()
        End Try

        Try
            ' Binding happens after the connection is closed, and the grid reads from the list
            ' rather than the reader.
            rtxtSendHttpHeader.DataSource = objArrayList
        Catch
            MsgBox(Err.Description)
            Exit Sub
        End Try

        Dim myTxt As DataGridTextBoxColumn
        ' A DataGrid bound to an ArrayList looks for a table style mapped to "ArrayList"; the
        ' Contains check keeps a repeated load from adding the style a second time.
        If Not rtxtSendHttpHeader.TableStyles.Contains("ArrayList") Then
            rtxtSendHttpHeader.TableStyles.Add(UI.EPOgrid.Style)
        End If
        ' The style found under "ArrayList" needs at least two column styles; column 0 is
        ' relabelled Name and mapped to the NAME member of each list item.
        myTxt = CType(rtxtSendHttpHeader.TableStyles("ArrayList").GridColumnStyles(0), DataGridTextBoxColumn)
        If Not myTxt Is Nothing Then
            myTxt.HeaderText = "Name"
            myTxt.Width = 60
            myTxt.Alignment = HorizontalAlignment.Center
            myTxt.MappingName = "NAME"
        End If

        myTxt = CType(rtxtSendHttpHeader.TableStyles("ArrayList").GridColumnStyles(1), DataGridTextBoxColumn)
        If Not myTxt Is Nothing Then
            myTxt.HeaderText = "Organization"
            myTxt.Width = 60
            myTxt.Alignment = HorizontalAlignment.Center
            myTxt.MappingName = "ORGANIZATION"
        End If
    End Sub

    ''' <summary>
    ''' Inserts one note and reports the outcome as text instead of throwing: the error description
    ''' on failure, otherwise "Stored successfully".
    ''' </summary>
    Public Function Notes(ByVal note As String, ByVal urgent As Integer, ByVal lorvatro_from As String) As String
        Dim oDBCon As OleDbConnection = New OleDbConnection ' connection object
        Dim oCmd As OleDbCommand = New OleDbCommand ' command object

        Try
            oDBCon.ConnectionString = "Provider=SQLOLEDB;Data Source=" & My.Settings.RegistrationServer & ";Initial Catalog=LORVATRO;User Id=LORVATRO;Password=<password>;"

            oDBCon.Open()
            oCmd.Connection = oDBCon

            Dim SQL As String = " INSERT INTO LORVATRO_XMLTransmitter_NOTES"
            SQL = SQL & " (LORVATRO_DATE, LORVATRO_NOTE, LORVATRO_URGENT,LORVATRO_FROM)"
            ' GetDATe() stamps the row with the database server's clock, not the client's.
            SQL = SQL & " VALUES(GetDATe(), ?, ?, ?)"
            oCmd.CommandText = SQL
            ' OleDb binds ? markers by position, so the parameters must be added in the column
            ' order above, and their names are not matched; a Nothing note or sender becomes an
            ' empty string.
            oCmd.Parameters.AddWithValue("@LORVATRO_NOTE", If(note, ""))
            oCmd.Parameters.AddWithValue("@LORVATRO_URGENT", urgent)
            oCmd.Parameters.AddWithValue("@LORVATRO_FROM", If(lorvatro_from, ""))
            oCmd.ExecuteNonQuery()

        Catch
            Notes = Err.Description
            ' Finally still closes the connection before this returns, and the success text below
            ' is skipped.
            Exit Function
        Finally
            oDBCon.Close()
        End Try
        Notes = "Stored successfully"
    End Function

End Class
