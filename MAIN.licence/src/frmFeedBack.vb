' A feedback dialog: construction colors three fields and localizes labels from resources, and
' Load prefills subject and sender from shared settings. Send builds a To/From/Subject/Message
' text, passes it through html.ConvertToHTML_, posts it over HTTP and shows the reply. If any step
' throws, the error is shown and a mailto: link for the recipient is opened instead. The form
' closes after either path.
Imports System.Resources
Imports O.SS
Imports MAIN.VAR
Imports SharedVariables = MAIN.VAR.SharedVariables

Public Class frmFeedBack
    Private rm As ResourceManager

    Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call

        txtTo.BackColor = UI.EPOcolors.backColorControls
        txtFrom.BackColor = UI.EPOcolors.backColorControls
        txtSubject.BackColor = UI.EPOcolors.backColorControls

        'localize
        rm = New ResourceManager("MAIN.Licence.mainLicence", GetType(frmFeedBack).Assembly)
        lblFrom.Text = rm.GetString("lblFrom", SharedVariables.Culture)
        txtSubject.Text = rm.GetString("txtSubject", SharedVariables.Culture)
        btnClose.Caption = rm.GetString("btnClose", SharedVariables.Culture)
        btnSend.Caption = rm.GetString("btnSend", SharedVariables.Culture)
        Me.Text = rm.GetString("frmFeedBack", SharedVariables.Culture)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.myClick
        Me.Close()
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.myClick
        Dim myMsg, info As String
        Dim m As UI.msgboxLORVATRO
        Dim myPost As XMLProtocolModule.HTTP.POST
        Dim sendResult As Boolean
        Try
            myPost = New XMLProtocolModule.HTTP.POST

            ' Header lines are joined with CR LF, e.g. "To:a" CR LF "From:b" CR LF "Subject:c" CR
            ' LF "Message:text".
            info = "To:" & txtTo.Caption
            info = info & Chr(13) & Chr(10)

            info = info & "From:" & txtFrom.Caption
            info = info & Chr(13) & Chr(10)

            info = info & "Subject:"
            info = info & txtSubject.Caption
            info = info & Chr(13) & Chr(10)
            info = info & "Message:"
            info = info & rtxtBody.rtx.Text
            info = html.ConvertToHTML_(info)

            ' Whatever text SendData returns is shown unchanged in the info box.
            myMsg = myPost.SendData("http://www.feedback.example/myXMLTransmitter.php", "", "", 10, info, sendResult)

            m = New UI.msgboxLORVATRO(UI.msgboxLORVATRO.dlg.INFO, myMsg, "Info")
            m.ShowDialog()

        Catch
            ' Err.Description carries the caught error's message; the default mail handler is then
            ' opened.
            m = New UI.msgboxLORVATRO(UI.msgboxLORVATRO.dlg.ErrInfo, Err.Description, "Info")
            m.ShowDialog()
            Dim p As System.Diagnostics.Process = System.Diagnostics.Process.Start("mailto:" & txtTo.Text)
        End Try

        ' Runs after both success and failure.
        Me.Close()
    End Sub

    Sub myMail()
    End Sub

    Private Sub frmFeedBack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSubject.Caption = SharedVariables.ApplicationName

        txtFrom.Caption = SharedVariables.UserMail

        ' Puts focus in the message body.
        rtxtBody.Select()

    End Sub

    Private Sub EpOlabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFrom.Click

    End Sub
End Class
