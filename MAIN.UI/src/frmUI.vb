' Provides a base form that paints its own rounded, outlined background and gives forms built on
' it window dragging, edge resizing, keyboard shortcuts and required-field checks. Pressing on the
' caption label moves the window by the pointer's travel. Hovering within 5 pixels of an edge arms
' a resize, which mouse-down commits, mouse-move applies and mouse-up ends. Every close attempt
' goes through FormClosing, which turns the close into a hide when CanClose is False and always
' clears EnabledSwitchOff, the flag that lets deactivation recolor the form. The loops over child
' controls reach only controls placed directly on the form.
Imports MAIN.VAR


Public Class frmUI
    Inherits System.Windows.Forms.Form

    Public Shared Event storno()
    Private pDialog As Boolean
    ''' <summary>
    ''' Corner circle diameter as a percentage of form height; it is passed to DrawElipse as a Byte,
    ''' so values above 255 overflow when painting and 0 paints nothing.
    ''' </summary>
    Private pRatio As Integer = 10
    Private pMove As Boolean = False
    ''' <summary>
    ''' True while the pointer is over a resize band, as set by myResize; mouse-down commits a
    ''' resize only when this is set.
    ''' </summary>
    Private pResize As Boolean = False
    Private pResizeCommited As Boolean = False
    Private pResizeWidth As Boolean = False
    Private pResizeTop As Boolean = False
    ''' <summary>
    ''' Pointer position, in caption-label coordinates, where a drag started.
    ''' </summary>
    Private pStart As Point
    Private myGraphics As Graphics
    Private myGraphicsTMP As Graphics
    Private pHoldPozition As Boolean = False
    Private pHold As Boolean = False
    ''' <summary>
    ''' When False, FormClosing cancels the close and hides the form, so the instance stays alive.
    ''' </summary>
    Private pCanClose As Boolean = True
    Private pShowed As Boolean = False
    Enum Action
        plus
        minus
    End Enum
    Private pE As Action = Action.plus
    Private pShowCloseButton As Boolean = True
    Private pShowHelpButton As Boolean = True
    Private myColor As Color = EPOcolors.backColorControls
    Private pEnabledSwitchOff As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        NastavDoubleBuffering()
        Me.ResizeRedraw = True

        'Add any initialization after the InitializeComponent() call

        Me.BackColor = Color.FromArgb(222, 222, 222)
        Dim myPoint As Point
        ' Places the close button 7 pixels in from the right edge and 2 pixels from the top, using
        ' the width at construction.
        myPoint.X = Me.Width - Me.btnClose2.Width - 7
        myPoint.Y = 2
        btnClose2.Location = myPoint


    End Sub

    Public Property HoldPozition() As Boolean
        Get
            Return Me.pHoldPozition
        End Get
        Set(ByVal Value As Boolean)
            Me.pHoldPozition = Value
        End Set
    End Property

    Public Property Hold() As Boolean
        Get
            Return Me.pHold
        End Get
        Set(ByVal Value As Boolean)
            Me.pHold = Value
        End Set
    End Property

    Public Property CanClose() As Boolean
        Get
            Return Me.pCanClose
        End Get
        Set(ByVal Value As Boolean)
            Me.pCanClose = Value
        End Set
    End Property

    Public Property Showed() As Boolean
        Get
            Return Me.pShowed
        End Get
        Set(ByVal Value As Boolean)
            Me.pShowed = Value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The dark fill is drawn first at full size, then the main color inset by one pixel, which
        ' leaves a one-pixel dark outline.
        DrawElipse(e, EPOcolors.backColorControlsDark, Me.pRatio, 0)
        DrawElipse(e, myColor, Me.pRatio, 0, 1)

        ' Keeps the designer view in step with the current width and Text.
        If Me.DesignMode Then
            Dim myPoint As Point
            myPoint.X = Me.Width - Me.btnClose2.Width - 7
            myPoint.Y = 2
            btnClose2.Location = myPoint
            lblInfo.Text = Me.Text
        End If
        MyBase.OnPaint(e)
    End Sub

    Public Property EnabledSwitchOff() As Boolean
        Get
            Return pEnabledSwitchOff
        End Get
        Set(ByVal Value As Boolean)
            pEnabledSwitchOff = Value
        End Set
    End Property
  
    Public Property ShowCloseButton() As Boolean
        Get
            Return Me.pShowCloseButton
        End Get
        Set(ByVal Value As Boolean)
            Me.pShowCloseButton = Value
            ' Unlike the other flags, this setter takes effect at once.
            Me.btnClose2.Visible = Me.pShowCloseButton
        End Set
    End Property
    Public Property ShowHelpButton() As Boolean
        Get
            Return Me.pShowHelpButton
        End Get
        Set(ByVal Value As Boolean)
            Me.pShowHelpButton = Value
        End Set
    End Property

    Public Property Ratio() As Integer
        Get
            Return Me.pRatio
        End Get
        Set(ByVal Value As Integer)
            Me.pRatio = Value
        End Set
    End Property

    Public Property Dialog() As Boolean
        Get
            Return Me.pDialog
        End Get
        Set(ByVal Value As Boolean)
            Me.pDialog = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds a shape with rounded bottom corners from two circles and two rectangles. Example:
    ''' Width 300, Height 200, xratio 10 and ABSdepression 1 give h=20, myWidth=280, myHeight=180
    ''' and offset=1. The circles of diameter 20 sit at (1,179) and (279,179). The main rectangle
    ''' starts at (1,1) and is 298x188. The strip at (11,189), 278x10, fills the gap between the
    ''' circles. A nonzero ABSdepression overrides depression, which is a percentage of height.
    ''' </summary>
    Private Sub DrawElipse(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal myColor As Color, Optional ByVal xratio As Byte = 90, Optional ByVal depression As Byte = 0, Optional ByVal ABSdepression As Byte = 0)
        Dim colorBrush As New SolidBrush(myColor)
        Dim whiteb As New SolidBrush(Color.White)
        Dim Blackb As New SolidBrush(Color.Black)
        Dim offset As Double
        Dim rect As Rectangle
        Dim h As Double
        h = Me.Height * xratio / 100
        Dim myWidth As Double
        Dim myHeight As Double
        myWidth = Me.Width - h
        myHeight = Me.Height - h
        If ABSdepression = 0 Then
            offset = Me.Height * depression / 100
        Else
            offset = ABSdepression
        End If

        ' A zero ratio or a zero height gives h=0, and nothing is drawn.
        If h = 0 Then
            colorBrush.Dispose()
            whiteb.Dispose()
            Blackb.Dispose()
            Exit Sub
        Else
            Dim myElip As Rectangle = New Rectangle(0 + offset, myHeight - offset, h, h)
            e.Graphics.FillPie(colorBrush, myElip, 0, 360)

            myElip = New Rectangle(myWidth - offset, myHeight - offset, h, h)
            e.Graphics.FillPie(colorBrush, myElip, 0, 360)

            rect = New Rectangle(0 + offset, 0 + offset, (Me.Width) - (2 * offset), myHeight + (h / 2) - (2 * offset))
            e.Graphics.FillRectangle(colorBrush, rect)

            rect = New Rectangle((h / 2) + offset, (myHeight + (h / 2)) - offset, (myWidth) - (2 * offset), h / 2)
            e.Graphics.FillRectangle(colorBrush, rect)
        End If
        colorBrush.Dispose()
        whiteb.Dispose()
        Blackb.Dispose()

    End Sub

    ''' <summary>
    ''' Adds OptimizedDoubleBuffer to the styles set in the constructor and is called again after
    ''' each resize step and each timer tick.
    ''' </summary>
    Public Sub EnableDoubleBuffering()
        ' Set the value of the double-buffering style bits to true.
        Me.SetStyle(ControlStyles.UserPaint Or _
           ControlStyles.AllPaintingInWmPaint Or _
           ControlStyles.OptimizedDoubleBuffer, _
           True)
        Me.UpdateStyles()
    End Sub


    Private Sub frmUI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ValidateTextBoxes()
        Me.pEnabledSwitchOff = False
        If Not Me.pCanClose Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub ValidateTextBoxes()
        For Each ctl As Object In Me.Controls
            If TypeOf Ctl Is EPOtextbox Then
            End If
        Next
    End Sub
    Public Property Color() As Color
        Get
            Return Me.myColor
        End Get
        Set(ByVal Value As Color)
            Me.myColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Direct-child labels and EPObutton controls are recolored late-bound, so the buttons must
    ''' expose ColorBack and Color members.
    ''' </summary>
    Private Sub frmUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblInfo.Text = Me.Text
        Me.TopMost = SharedVariables.TopMost
        For Each Ctl As Object In Me.Controls
            If TypeOf Ctl Is Label Then
                Ctl.BackColor = EPOcolors.backColorControls
                Ctl.foreColor = EPOcolors.ForeColor
            End If
            If TypeOf Ctl Is EPObutton Then
                Ctl.BackColor = EPOcolors.backColorControls
                Ctl.ColorBack = EPOcolors.backColorControls
                Ctl.Color = EPOcolors.backColorControlsLight
            End If
        Next

    End Sub

    Private Sub frmUI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Esc closes with Cancel and Ctrl+S with OK. Both pass through FormClosing, so a form with
        ' CanClose set to False is only hidden. Modifiers must equal Control exactly, so
        ' Ctrl+Shift+S does nothing.
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf e.KeyCode = Keys.F10 Then
            Dim myMsgBox As New msgboxLORVATRO(msgboxLORVATRO.dlg.information, "Form name: " & Me.Name, "")
            myMsgBox.ShowDialog()
            myMsgBox.Dispose()
        ElseIf (e.Modifiers = Keys.Control) And (e.KeyCode = Keys.S) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.myResize(e)
        MyBase.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' Runs on every mouse move. At a corner, the right band takes precedence over the top and
    ''' bottom bands. The left band changes the cursor but leaves pResize as it was.
    ''' </summary>
    Private Sub myResize(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.X > Me.Width - 5 Then
            Me.Cursor = System.Windows.Forms.Cursors.SizeWE
            pResize = True
        ElseIf e.Y < 5 Or e.Y > Me.Height - 5 Then
            Me.Cursor = System.Windows.Forms.Cursors.SizeNWSE
            pResize = True
        ElseIf e.X < 5 Then
            Me.Cursor = System.Windows.Forms.Cursors.SizeWE
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Default
            pResize = False
        End If

        ' The right band sets the width and the bottom band the height to the pointer position;
        ' the top band moves the top edge and keeps the bottom edge fixed.
        If pResizeCommited Then
            ' Positions are relative to the current top edge. For example, in top mode with a
            ' 300-pixel-high form, e.Y=-20 raises the top by 20 pixels and sets the height to 320.
            Me.Invalidate()

            Me.DoubleBuffered = True
            If pResizeWidth Then
                Me.Width = e.X
            ElseIf pResizeTop Then
                Me.SetBounds(Me.Left, Me.Top + e.Y, Me.Width, Me.Height - e.Y)
            Else
                Me.Height = e.Y
            End If
            ' DoEvents lets pending paints run before the next move, and the following calls
            ' restore the buffering style bits.
            Application.DoEvents()
            Me.Refresh()
            Me.DoubleBuffered = False
            EnableDoubleBuffering()
        End If

    End Sub
    ''' <summary>
    ''' Multiplies the current size by the shared factors, so repeated calls compound: with sP1 at
    ''' 1.25, a width of 400 becomes 500, then 625 on a second call. The function always returns
    ''' True.
    ''' </summary>
    Public Function Rozlisenie() As Boolean
        Me.Width = MAIN.VAR.SharedVariables.sP1 * Me.Width
        Me.Height = MAIN.VAR.SharedVariables.sP2 * Me.Height
        Return True
    End Function
    Private Sub btnClose2_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        pStart.X = e.X
        pStart.Y = e.Y
        pMove = True
    End Sub

    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        pMove = False
    End Sub

    ''' <summary>
    ''' The label moves with the form, so each offset from pStart is the travel since the last move.
    ''' For example, a press at (40,10) followed by a move to (45,12) shifts the form 5 pixels right
    ''' and 2 pixels down.
    ''' </summary>
    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If pMove Then
            Dim myPozition As Point
            myPozition = Me.Location
            myPozition.X = myPozition.X + (e.X - pStart.X)
            myPozition.Y = myPozition.Y + (e.Y - pStart.Y)
            Me.Location = myPozition
        End If

    End Sub

    Private Sub lblInfo_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblInfo.MouseDown
        Panel1_MouseDown(sender, e)
    End Sub

    Private Sub lblInfo_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblInfo.MouseUp
        Panel1_MouseUp(sender, e)
    End Sub

    Private Sub lblInfo_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblInfo.MouseMove
        Panel1_MouseMove(sender, e)
    End Sub

    Private Sub btnClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sets only UserPaint and AllPaintingInWmPaint; EnableDoubleBuffering later adds
    ''' OptimizedDoubleBuffer.
    ''' </summary>
    Private Sub NastavDoubleBuffering()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.UpdateStyles()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
     
    End Sub
    ''' <summary>
    ''' Every blank EPOtextbox that may not be blank gets the error color, and the loop continues so
    ''' that all of them are marked. Boxes that pass keep their current color.
    ''' </summary>
    Public Function Check() As Boolean
        Dim myRes As Boolean = True
        For Each Ctl As Object In Me.Controls
            If TypeOf Ctl Is EPOtextbox Then
                If (Ctl.CanBeBlank = False) AndAlso (Ctl.text = "") Then
                    Ctl.color = EPOcolors.colorERROR
                    myRes = False
                End If
            End If
        Next
        Return myRes
    End Function
    Public Property Caption() As String
        Get
            Return Me.lblInfo.Text
        End Get
        Set(ByVal Value As String)
            Me.lblInfo.Text = Value
        End Set
    End Property


    ''' <summary>
    ''' Late-bound, so controls not excluded here are set only when they have a Color member.
    ''' </summary>
    Private Sub ChangeWindowBackGround()
        For Each Ctl As Object In Me.Controls
            ' Text boxes, combo boxes and the two masked text box types keep their own colors. All
            ' other controls get myColor, so set myColor before calling this.
            If Not TypeOf Ctl Is EPOtextbox And Not TypeOf Ctl Is EPOcombobox And Not TypeOf Ctl Is LORVATROMaskedTextBoxSuma And Not TypeOf Ctl Is LORVATROMaskedTextBoxTel And Ctl.GetType().GetMember("Color").Length > 0 Then
                Ctl.Color = myColor
                Me.Invalidate()
            End If
        Next
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' The focused text box or combo box gets the active background, and every other one gets the
    ''' inactive background.
    ''' </summary>
    Private Sub UnSelectNotFocused()
        For Each Ctl As Object In Me.Controls
            If TypeOf Ctl Is EPOtextbox Or TypeOf Ctl Is EPOcombobox Then
                If Not (Ctl.Focused) Then
                    Ctl.Color = EPOcolors.background(EPOcolors.enm.unactive)
                Else
                    Ctl.Color = EPOcolors.background(EPOcolors.enm.active)
                End If
            End If
        Next
        Me.Invalidate()
    End Sub

    Private Sub frmUI_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Deactivation recolors the form and its children only while EnabledSwitchOff is set.
        If Me.pEnabledSwitchOff Then
            Me.myColor = EPOcolors.backColorDeactivated

            Me.ChangeWindowBackGround()

        End If
    End Sub

    Private Sub frmUI_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

 
    ''' <summary>
    ''' Width mode is chosen for the right band and top mode for the top band; any other armed
    ''' position resizes the height.
    ''' </summary>
    Private Sub frmUI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If pResize Then
            pResizeCommited = True
            pResizeWidth = (e.X > Me.Width - 5)
            pResizeTop = (e.Y < 5)
        End If
    End Sub

    Private Sub frmUI_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If pResize Then
            pResizeCommited = False
        End If
    End Sub

    Private Sub frmUI_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Refresh()
        Me.EnableDoubleBuffering()
    End Sub

    Private Sub btnHoldPozition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        pHold = Not pHold
    End Sub


End Class
