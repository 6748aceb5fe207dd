' Shows a modal message box whose icon, title and buttons all follow the dlg kind passed to the
' constructor. When the EPOBLACK colour schema is active, the "C" picture set is used instead of
' the plain one. The OK and Cancel clicks, and Enter and Escape, each store a MsgBoxResult in
' bResult and then close the form. The Closing handler then copies that value into DialogResult,
' so the value must be set before Close is called. Closing the form any other way leaves bResult
' at 0.
Partial Public Class msgboxLORVATRO
    Inherits frmUI

    ''' <summary>
    ''' Set once in the constructor; it decides the icon, the captions and which result each button
    ''' gives.
    ''' </summary>
    Dim pdlg As dlg
    ''' <summary>
    ''' 0 means no button was chosen. Copied to DialogResult it reads as None.
    ''' </summary>
    Dim bResult As MsgBoxResult = 0


    Public Sub New(ByVal eDlg As dlg, ByVal text As String, Optional ByVal pname As String = "")
        MyBase.New()


        pdlg = eDlg
        ' All setup, including InitializeComponent and creating rm, runs only outside design mode,
        ' so no control is touched in the designer.
        If Not Me.DesignMode Then
            Me.InitializeComponent()
            ' Must exist before the caption lookups below; rm stays Nothing in design mode.
            rm = New Resources.ResourceManager("MAIN.UI.mainUI", GetType(msgboxLORVATRO).Assembly)
            Me.Label1.Text = text

            ' Name is "msgboxLORVATRO" from the designer, so that stays the title if no dlg branch
            ' below sets a caption.
            If Not Me.Name Is Nothing Then
                Me.Text = Me.Name
            End If
            ' All eight pictures start hidden, so at most one becomes visible in the branches
            ' below.
            Me.picError.Visible = False
            Me.picExclamation.Visible = False
            Me.picInformation.Visible = False
            Me.picQuestion.Visible = False

            Me.picErrorC.Visible = False
            Me.picExclamationC.Visible = False
            Me.picInformationC.Visible = False
            Me.picQuestionC.Visible = False

            ' Only the picture set differs between the two branches; the captions come from the
            ' same resource keys.
            If EPOcolors.ColorSchema <> EPOcolors.eColorSchema.EPOBLACK Then
                If pdlg = dlg.information Then
                    Me.picInformation.Visible = True
                    Me.Caption = rm.GetString("msgboxLORVATROInfo", MAIN.VAR.SharedVariables.Culture)

                ElseIf pdlg = dlg.exclamation Then
                    Me.picExclamation.Visible = True
                    Me.Caption = rm.GetString("msgboxLORVATROExclamation", MAIN.VAR.SharedVariables.Culture)
                ElseIf pdlg = dlg.question Or pdlg = dlg.OKCancel Then
                    Me.picQuestion.Visible = True
                    Me.Caption = rm.GetString("msgboxLORVATROQuestion", MAIN.VAR.SharedVariables.Culture)
                ElseIf pdlg = dlg.err Then
                    Me.picError.Visible = True
                    Me.Caption = rm.GetString("msgboxLORVATROError", MAIN.VAR.SharedVariables.Culture)
                End If
            Else
                If pdlg = dlg.information Then
                    Me.picInformationC.Visible = True
                    Me.Caption = rm.GetString("msgboxLORVATROInfo", MAIN.VAR.SharedVariables.Culture)

                ElseIf pdlg = dlg.exclamation Then
                    Me.picExclamationC.Visible = True
                    Me.Caption = rm.GetString("msgboxLORVATROExclamation", MAIN.VAR.SharedVariables.Culture)
                ElseIf pdlg = dlg.question Or pdlg = dlg.OKCancel Then
                    Me.picQuestionC.Visible = True
                    Me.Caption = rm.GetString("msgboxLORVATROQuestion", MAIN.VAR.SharedVariables.Culture)
                ElseIf pdlg = dlg.err Then
                    Me.picErrorC.Visible = True
                    Me.Caption = rm.GetString("msgboxLORVATROError", MAIN.VAR.SharedVariables.Culture)
                End If
            End If


            ' Question gets localized Yes/No, and OKCancel gets localized OK/Cancel. The
            ' single-button kinds get a fixed "OK", a hidden Cancel and a centred OK button. For
            ' example, a form 300 wide with an 80-wide button gives X = 150 - 40 = 110, converted
            ' to Integer.
            If pdlg = dlg.question Then
                Me.btnOK.Caption = rm.GetString("btnYes", MAIN.VAR.SharedVariables.Culture)
                Me.btnCancel.Caption = rm.GetString("btnNo", MAIN.VAR.SharedVariables.Culture)
            ElseIf pdlg = dlg.OKCancel Then
                Me.btnOK.Caption = rm.GetString("btnOK", MAIN.VAR.SharedVariables.Culture)
                Me.btnCancel.Caption = rm.GetString("btnCancel", MAIN.VAR.SharedVariables.Culture)
            ElseIf pdlg = dlg.information Or pdlg = dlg.exclamation Or pdlg = dlg.err Then
                Me.btnOK.Caption = "OK"
                Me.btnCancel.Visible = False
                Dim p As Point = New Point()
                p.Y = Me.btnOK.Location.Y
                p.X = Me.Width / 2 - Me.btnOK.Width / 2
                Me.btnOK.Location = p

            End If

            ' A non-empty pname replaces whatever title the resource lookup gave.
            If Not pname = "" Then
                Me.Caption = pname
            End If


        End If
    End Sub

    ''' <summary>
    ''' Only five distinct values exist, 0 to 4, and every other member is an alias for one of them.
    ''' Because aliases share a value, YesNo passes the question checks, and YesNoCancel and
    ''' OKCancelDelete act exactly like OKCancel, with no third button.
    ''' </summary>
    Enum dlg
        information
        question
        exclamation
        err
        ''' <summary>OK and Cancel buttons, for confirmations whose callers test for Cancel.</summary>
        OKCancel
        ' The spellings the other parts use.
        OK = information
        Info = information
        imInformation = information
        OkOnly = information
        Informace = information
        None = information
        YesNo = question
        imWarning = exclamation
        warning = exclamation
        errors = err
        imError = err
        bad = err
        ErrInfo = err
        msgboxLORVATRO_Error = err
        Chyba = err
        [Error] = err
        YesNoCancel = OKCancel
        OKCancelDelete = OKCancel
    End Enum

    Private rm As Resources.ResourceManager


    ''' <summary>
    ''' Also reached from the Enter key with Nothing arguments. Question gives Yes, and the other
    ''' four kinds give Ok.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        If pdlg = dlg.question Then
            bResult = MsgBoxResult.Yes
        ElseIf pdlg = dlg.information Or pdlg = dlg.exclamation Or pdlg = dlg.err Or pdlg = dlg.OKCancel Then
            bResult = MsgBoxResult.Ok
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.myClick
        CancelDialog()
    End Sub

    Private Sub msgboxLORVATRO_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The MsgBoxResult values used here (Ok, Cancel, Yes, No) have the same numbers as the
        ' matching DialogResult members, so the form result lines up with them.
        Me.DialogResult = bResult


    End Sub
    ''' <summary>
    ''' Maps to the form's Text. Because it uses Shadows and not Overrides, only calls made through
    ''' a msgboxLORVATRO reference reach it.
    ''' </summary>
    Public Shadows Property Caption() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Question gives No, and every other kind gives Cancel. That includes the single-button kinds,
    ''' which can reach this through Escape even though their Cancel button is hidden.
    ''' </summary>
    Private Sub CancelDialog()
        If pdlg = dlg.question Then
            bResult = MsgBoxResult.No
        ElseIf pdlg = dlg.information Or pdlg = dlg.exclamation Or pdlg = dlg.err Or pdlg = dlg.OKCancel Then
            bResult = MsgBoxResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub msgboxLORVATRO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape goes through the same path as the Cancel button, and Enter through the same path
        ' as OK.
        If e.KeyCode = Keys.Escape Then
            CancelDialog()
        ElseIf e.KeyCode = Keys.Enter Then
            btnOK_Click(Nothing, Nothing)
        End If


    End Sub

    Private Sub msgboxLORVATRO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub
End Class
