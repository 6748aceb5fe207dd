Imports O.SS

''' <summary>
''' Edits one database connection entry, which is one row of the shared myTable, and saves the whole
''' table to an XML file. The caller fills the public fields, plus ID, myNew and optionally
''' FileName, before the form loads. The load handler copies those fields into the controls. The
''' save button calls Save with myNew and then closes the form.
''' </summary>
Public Class frmDBMS : Inherits MAIN.UI.frmUI
  Public myUser As String
  Public myPasswd As String
  Public myDriver As String
  Public myServer As String
  Public myDatabase As String
  Public myOption As String
  Public myDefault As Boolean
  Public myDescription As String
  Public myType As String 'SQL/ITEMS 
  Public myTable As New DataTable 'table nastaven vybranej databazy
  '********************************************************
  Dim pFileName As String = "c:\DBMSsettings.xml"
  Dim IdRow As Integer = 1
  Dim IdRowMax As Integer
  Dim Ds As New DataSet
  Dim bCanLoad As Boolean = True
  Dim bNew As Boolean = False
  Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.myClick
    Me.Close()
  End Sub

  ''' <summary>
  ''' Only the public fields are read here, so anything assigned after the form has loaded is not
  ''' shown.
  ''' </summary>
  Private Sub frmDBMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    txtUser.Caption = myUser
    txtPassword.Caption = myPasswd
    txtDriver.Caption = myDriver
    txtServer.Caption = myServer
    txtDatabase.Caption = myDatabase
    txtOption.Caption = myOption
    chboxDefault.Checked = myDefault
    txtDescription.Caption = myDescription
    txtType.Caption = myType
  End Sub

  Public Property myNew() As Boolean
    Get
      Return bNew
    End Get
    Set(ByVal value As Boolean)
      bNew = value
    End Set
  End Property

  Public Property FileName() As String
    Get
      Return pFileName
    End Get
    Set(ByVal value As String)
      pFileName = value
    End Set
  End Property

  Private Sub btnUlozit_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUlozit.myClick
    Save(myNew)
    Me.Close()
  End Sub

  Public Property ID() As Integer
    Get
      Return IdRow
    End Get
    Set(ByVal value As Integer)
      IdRow = value
    End Set
  End Property
  ''' <summary>
  ''' ID is a 1-based position, and the row edited is myTable.Rows(IdRow - 1).
  ''' </summary>
  Private Sub Save(ByVal AddNew As Boolean)
    bCanLoad = False
    With myTable
      ' Columns are created on demand, so an empty table with no schema still works; each is added
      ' with the default String type.
      If Not .Columns.Contains("ID") Then .Columns.Add("ID")
      If AddNew Then 'nova linka
        Dim Dr As DataRow = .NewRow
        .Rows.Add(Dr)
        ' With AddNew, the caller must set ID to the new row count: with 3 rows, ID 4 writes to
        ' index 3, the row just appended.
        If IdRow = 0 Then IdRow = 1
        .Rows(IdRow - 1).Item("ID") = IdRow
      End If

      If Not .Columns.Contains("Default") Then .Columns.Add("Default")
      ' In VB, CInt(True) is -1, so Abs stores 1 for checked and 0 for unchecked.
      .Rows(IdRow - 1).Item("Default") = Math.Abs(CInt(chboxDefault.Checked))

      If Not .Columns.Contains("Login") Then .Columns.Add("Login")
      .Rows(IdRow - 1).Item("Login") = html.ConvertToHTML_(txtUser.Text)

      If Not .Columns.Contains("Password") Then .Columns.Add("Password")
      .Rows(IdRow - 1).Item("Password") = html.ConvertToHTML_(txtPassword.Text)

      If Not .Columns.Contains("Driver") Then .Columns.Add("Driver")
      .Rows(IdRow - 1).Item("Driver") = html.ConvertToHTML_(txtDriver.Text)

      If Not .Columns.Contains("Server") Then .Columns.Add("Server")
      .Rows(IdRow - 1).Item("Server") = html.ConvertToHTML_(txtServer.Text)

      If Not .Columns.Contains("Database") Then .Columns.Add("Database")
      .Rows(IdRow - 1).Item("Database") = html.ConvertToHTML_(txtDatabase.Text)

      If Not .Columns.Contains("Option") Then .Columns.Add("Option")
      Try
        ' Non-numeric text makes CInt throw, and the method exits before writing the file. Fields
        ' already set above stay changed in myTable, and any added row stays added.
        .Rows(IdRow - 1).Item("Option") = CInt(txtOption.Text)
      Catch
        MsgBox(Err.Description)
        bCanLoad = True
        Exit Sub
      End Try

      If Not .Columns.Contains("Description") Then .Columns.Add("Description")
      .Rows(IdRow - 1).Item("Description") = html.ConvertToHTML_(txtDescription.Text)

      If Not .Columns.Contains("Type") Then .Columns.Add("Type")
      .Rows(IdRow - 1).Item("Type") = txtType.Text

    End With

    Try
      ' The conversion runs on a copy, so myTable keeps its unconverted values.
      Dim Table As DataTable = myTable.Copy
      html.ConvertTableHTML(Table, True)
      ' WriteXml uses these names as the XML elements: Configuration as the root and Connection
      ' for each row.
      Table.TableName = "Connection"
      Ds.DataSetName = "Configuration"
      If Ds.Tables.Count = 0 Then
        Ds.Tables.Add(Table)
      End If
      Ds.WriteXml(FileName)
    Catch
      MsgBox(Err.Description)
    End Try
    bCanLoad = True

  End Sub
End Class
