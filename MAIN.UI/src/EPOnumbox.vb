' Numeric entry control that hosts an inner TextBox on a rounded background it paints itself,
' whose colour follows focus and the Enabled state. Keystrokes pass through KeyPress, which admits
' only digits, one "." separator, a leading minus, backspace and Enter. They then pass through
' KeyUp, which trims fractional digits beyond DecimalSpace and raises OnTextChangedLORVATRO. Each
' edit of the inner box goes through the Text setter into m_Text and m_Value, and the Text getter
' writes m_Text back into the box. Value parses the box with the invariant culture, and Validating
' keeps focus on a zero when ZeroAllowed is False.
Partial Public Class EPOnumbox
    Inherits System.Windows.Forms.UserControl
    Private pRectangle As Boolean
    Private pActive As Boolean = False
    Private pBorderStyle As BorderStyle
    ''' <summary>
    ''' Corner diameter as a percent of control height, handed to DrawElipse; it must stay within
    ''' 0–255 because that parameter is a Byte.
    ''' </summary>
    Private pRatio As Integer = 50
    Private pChar As Char
    Private pColor As Color = Color.White
    Private insetPercent As Integer = 7
    ''' <summary>
    ''' Raised from KeyUp with the key arguments and from OnTextChanged with a Nothing sender.
    ''' </summary>
    Public Event OnTextChangedLORVATRO(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Dim lnOldVal As Double
    Dim m_Text As String
    Dim m_Value As Double
    Dim m_ZeroAllowed As Boolean
    ''' <summary>
    ''' Most fractional digits kept: KeyUp trims beyond it and the Value setter rounds to it.
    ''' </summary>
    Private m_decimalSpace As Byte = 2

    Public Sub New()
        InitializeComponent()
        Me.BackColor = EPOcolors.backColorControls
        m_ZeroAllowed = True
        ' The field initializer has already set m_decimalSpace to 2, so the start text is always
        ' "0.00", and the inner box's TextChanged copies it into m_Text; a later DecimalSpace
        ' change does not rebuild it.
        If m_decimalSpace = 0 Then
            TextBox.Text = "0"
        Else
            TextBox.Text = "0."
        End If
        For i As Integer = 0 To m_decimalSpace - 1
            TextBox.Text = TextBox.Text + "0"
        Next
        TextBox.TextAlign = HorizontalAlignment.Right
    End Sub

    Public Property Color() As Color
        Get
            Return pColor
        End Get
        Set(ByVal value As Color)
            pColor = value
            TextBox.BackColor = pColor
            ' OnPaint ignores its argument, so calling it with Nothing repaints at once.
            Me.OnPaint(Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Paints a filled rounded rectangle straight onto the window handle, outside any Paint event:
    ''' a circle of diameter d at each corner plus rectangles for the middle band and the top and
    ''' bottom strips, all pulled in by depression pixels. With Width 100, Height 20, ratio 50 and
    ''' no depression, d is 10, the circles sit at (0,0), (89,0), (0,9) and (89,9), the band is
    ''' (0,5,100,10) and the strips are (5,0,90,5) and (5,15,90,5).
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim gfx As Graphics
        Dim myHandle As IntPtr
        myHandle = Nothing
        Dim b As New SolidBrush(myColor)
        Dim d As Double
        d = Me.Height * ratio / 100
        Dim vI As Double
        Dim hI As Double
        vI = Me.Width - d
        hI = Me.Height - d
        Dim r As Double
        r = depression
        myHandle = Me.Handle
        gfx = Graphics.FromHwnd(myHandle)
        Dim rec As New Rectangle(0 + r, 0 + r, d, d)
        gfx.FillPie(b, rec, 0.0F, 360.0F)
        Dim rec2 As New Rectangle(vI - r - 1, 0 + r, d, d)
        gfx.FillPie(b, rec2, 0.0F, 360.0F)
        Dim rec3 As New Rectangle(0 + r, hI - r - 1, d, d)
        gfx.FillPie(b, rec3, 0.0F, 360.0F)
        Dim rec4 As New Rectangle(vI - r - 1, hI - r - 1, d, d)
        gfx.FillPie(b, rec4, 0.0F, 360.0F)
        Dim rec5 As New Rectangle(0 + r, d / 2 + r, vI + d - 2 * r, hI - 2 * r)
        gfx.FillRectangle(b, rec5)
        Dim rec6 As New Rectangle(d / 2 + r, 0 + r, vI - 2 * r, d / 2)
        gfx.FillRectangle(b, rec6)
        Dim rec7 As New Rectangle(d / 2 + r, hI + d / 2 - r, vI - 2 * r, d / 2)
        gfx.FillRectangle(b, rec7)
        TextBox.BackColor = myColor
        b.Dispose()
        gfx.Dispose()
    End Sub
    ''' <summary>
    ''' Outline form: a quarter-circle wedge at each corner joined by four one-pixel edges, with d
    ''' in Integer arithmetic.
    ''' </summary>
    Private Sub DrawElipseBlank(ByVal myColor As Color, Optional ByVal ratio As Byte = 90)
        Dim gfx As Graphics
        Dim myHandle As IntPtr
        myHandle = Nothing
        Dim b As New Pen(myColor, 1)
        Dim d As Integer
        d = Me.Height * ratio / 100
        Dim vI As Integer
        Dim hI As Integer
        vI = Me.Width - d
        hI = Me.Height - d
        myHandle = Me.Handle
        gfx = Graphics.FromHwnd(myHandle)
        Dim rec As New Rectangle(0, 0, d, d)
        gfx.DrawPie(b, rec, 180.0F, 90.0F)
        Dim rec2 As New Rectangle(vI - 1, 0, d, d)
        gfx.DrawPie(b, rec2, 0.0F, -90.0F)
        Dim rec3 As New Rectangle(0, hI - 1, d, d)
        gfx.DrawPie(b, rec3, 180.0F, -90.0F)
        Dim rec4 As New Rectangle(vI - 1, hI - 1, d, d)
        gfx.DrawPie(b, rec4, 0.0F, 90.0F)
        gfx.DrawLine(b, CInt(d / 2) + 1, 0, CInt(vI + d / 2 - 2), 0)
        gfx.DrawLine(b, CInt(d / 2) + 1, hI + d - 1, CInt(vI + d / 2 - 1), hI + d - 1)
        gfx.DrawLine(b, 0, CInt(d / 2), 0, CInt(hI + d / 2))
        gfx.DrawLine(b, vI + d - 1, CInt(d / 2), vI + d - 1, hI + CInt(d / 2))
    End Sub
    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(ByVal value As Integer)
            pRatio = value
        End Set
    End Property
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Me.DrawElipse(pColor, pRatio)
    End Sub
    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Enter
        Active = True
    End Sub
    ''' <summary>
    ''' Setting True outside design mode applies the active background; setting False only clears
    ''' the flag, since the inactive colour comes from UnActive.
    ''' </summary>
    Public Property Active() As Boolean
        Get
            Return pActive
        End Get
        Set(ByVal value As Boolean)
            pActive = value
            If Not Me.DesignMode And pActive Then
                TextBox.BackColor = EPOcolors.background(EPOcolors.enm.active)
                DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio)
                Me.Color = EPOcolors.background(EPOcolors.enm.active)
            End If
        End Set
    End Property
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.GotFocus
        TextBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Greys the control while disabled; enabling restores white rather than any earlier Color.
    ''' </summary>
    Private Sub EPOnumbox_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled Then
            Me.Color = Color.White
        Else
            Me.Color = Color.FromArgb(212, 208, 200)
        End If
    End Sub
    ''' <summary>
    ''' Handles keys from both the control and the inner box; any character not admitted below is
    ''' marked Handled so it never reaches the text.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress, TextBox.KeyPress
        Dim lbDigit As Boolean
        Dim lbBackSpace As Boolean
        Dim lbIntro As Boolean
        Dim lbPunto As Boolean = False
        Dim lbMenos As Boolean

        lbDigit = Char.IsDigit(e.KeyChar)

        ' A comma is rewritten to "." so typing only inserts the separator that Value parses.
        If e.KeyChar = ",".ToString Then
            e.KeyChar = "."
        End If
        If e.KeyChar.ToString = ".".ToString Or e.KeyChar.ToString = ",".ToString Then
            lbPunto = True
        End If
        ' The strings "08" and "13" are compared as the numbers 8 and 13, the backspace and Enter
        ' codes.
        lbBackSpace = Asc(e.KeyChar) = "08"
        lbMenos = e.KeyChar.ToString = "-".ToString
        lbIntro = Asc(e.KeyChar) = "13"
        ' A minus is admitted only into an empty box, so it can lead but never follow a digit.
        If lbMenos And Len(TextBox.Text) > 0 Then
            lbMenos = False
        End If
        ' A second separator is refused whether the existing one is "." or ",".
        If InStr(TextBox.Text, ".") > 0 And lbPunto Then
            lbPunto = False
        End If
        If InStr(TextBox.Text, ",") > 0 And lbPunto Then
            lbPunto = False
        End If

        If (Not lbDigit) And (Not lbPunto) And (Not lbBackSpace) And (Not lbMenos) And (Not lbIntro) Then
            e.Handled() = True
        End If
    End Sub

    ''' <summary>
    ''' sCantidad holds the text after the key took effect; when its fraction is longer than
    ''' m_decimalSpace one last character is dropped, so "12.345" with 2 decimals becomes "12.34".
    ''' The event below fires on every key-up, even when nothing changed.
    ''' </summary>
    Private Sub TextBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox.KeyUp
        Dim sCantidad As String = TextBox.Text
        If sCantidad.IndexOf(".") <> -1 Then
            If sCantidad.Substring(sCantidad.IndexOf(".") + 1, sCantidad.Length - sCantidad.IndexOf(".") - 1).Length > m_decimalSpace Then
                TextBox.Text = sCantidad.Remove(sCantidad.Length - 1, 1)
                TextBox.Select(sCantidad.IndexOf(".") + m_decimalSpace, sCantidad.Length - sCantidad.IndexOf(".") - 1)
            End If
        End If
        If sCantidad.IndexOf(",") <> -1 Then
            If sCantidad.Substring(sCantidad.IndexOf(",") + 1, sCantidad.Length - sCantidad.IndexOf(",") - 1).Length > m_decimalSpace Then
                TextBox.Text = sCantidad.Remove(sCantidad.Length - 1, 1)
                TextBox.Select(sCantidad.IndexOf(",") + m_decimalSpace, sCantidad.Length - sCantidad.IndexOf(",") - 1)
            End If
        End If

        RaiseEvent OnTextChangedLORVATRO(sender, e)
    End Sub
    <System.ComponentModel.Category("Number Control Settings"), System.ComponentModel.Description("Get/Set Text")> _
    Public Overrides Property Text() As String
        Get
            ' The getter also pushes m_Text back into the inner box before returning it.
            Dim oldText As String = m_Text
            TextBox.Text = m_Text
            Return oldText
        End Get
        Set(ByVal Value As String)
            If Not Me.DesignMode Then
                Try
                    ' A value ending in a separator keeps its text, but its numeric value is
                    ' stored as 0.
                    m_Text = Value
                    If Value.EndsWith(".") Then Value = 0
                    ' Assignment converts the string to Double by Visual Basic's current-culture
                    ' rules; text that fails, such as "" or "-", reaches the Catch and stores 0.
                    m_Value = Value
                Catch
                    m_Value = "0"
                End Try
            End If
        End Set
    End Property
    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Leave
        UnActive()
    End Sub
    ''' <summary>
    ''' Sets pColor directly rather than through Color, so the control is painted once by DrawElipse
    ''' instead of twice.
    ''' </summary>
    Private Sub UnActive()
        If Not Me.DesignMode Then
            pActive = False
            pColor = EPOcolors.background(EPOcolors.enm.unactive)
            TextBox.BackColor = EPOcolors.background(EPOcolors.enm.unactive)
            DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), pRatio)
        End If
    End Sub
    ''' <summary>
    ''' Copies the stored text into the inner box and raises OnTextChangedLORVATRO with a Nothing
    ''' sender.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        TextBox.Text = Text
        RaiseEvent OnTextChangedLORVATRO(Nothing, e)
    End Sub
    Public Property RectangleTextBox() As Boolean
        Get
            Return pRectangle
        End Get
        Set(ByVal value As Boolean)
            pRectangle = value
            Me.DrawRectangle(pRectangle)
        End Set
    End Property
    ''' <summary>
    ''' Both values of draw paint the same way: the current Color while inactive, the active
    ''' background while focused.
    ''' </summary>
    Public Sub DrawRectangle(ByVal draw As Boolean)
        If draw Then
            If pActive = False Then
                Me.DrawElipse(Me.Color, pRatio)
                TextBox.BackColor = Me.Color
            Else
                Me.DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio)
            End If
        Else
            If pActive = False Then
                Me.DrawElipse(Me.Color, pRatio)
                TextBox.BackColor = Me.Color
            Else
                Me.DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio)
            End If
        End If
    End Sub
    Public Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
            Return pBorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
            pBorderStyle = Value
        End Set
    End Property
    Public Property Multiline() As Boolean
        Get
            Return TextBox.Multiline
        End Get
        Set(ByVal value As Boolean)
            TextBox.Multiline = value
        End Set
    End Property

    ''' <summary>
    ''' Insets the box by insetPercent percent on each side and centres it vertically. With Width 112, X is 8
    ''' and the width is 96.
    ''' </summary>
    Private Sub EPOnumbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox.Text = Text
        TextBox.BackColor = pColor
        Dim p1 As Point
        p1 = New Point
        p1.X = Math.Round(Me.Width * insetPercent / 100, 0)
        ' Centres the box vertically: with Height 30 and a box 20 high, Y is 5.
        p1.Y = Math.Round(Me.Height / 2 - TextBox.Height / 2, 0)
        TextBox.Location = p1
        TextBox.Width = Me.Width - (2 * insetPercent / 100 * Me.Width)
    End Sub

    ''' <summary>
    ''' Selecting everything lets the next digit replace the whole number, though a minus is still
    ''' refused because the box is not empty.
    ''' </summary>
    Private Sub TextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox.MouseClick
        TextBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Mirrors each edit into m_Text and m_Value through the Text setter.
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged
        Text = TextBox.Text
    End Sub
    ''' <summary>
    ''' Reads and writes "." as the decimal separator, the one typing inserts, whatever the culture.
    ''' Empty text or a lone "-" gives 0.0.
    ''' </summary>
    Public Property Value() As Double
        Get
            Try
                Dim dblValue As Double
                dblValue = Convert.ToDouble(TextBox.Text, Globalization.CultureInfo.InvariantCulture)
                Return dblValue
            Catch
                Return 0.0
            End Try
        End Get
        Set(ByVal Value As Double)
            If Not Me.DesignMode Then
                ' Rounds half to even without padding zeros: 3.1 shows "3.1", and 2.5 with
                ' DecimalSpace 0 shows "2".
                TextBox.Text = Convert.ToString(Math.Round(Value, Me.m_decimalSpace), Globalization.CultureInfo.InvariantCulture)
            End If
        End Set
    End Property
    Public Property Caption() As String
        Get
            Return TextBox.Text
        End Get
        Set(ByVal Value As String)
            TextBox.Text = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(True), System.ComponentModel.Category("Number Control Settings"), System.ComponentModel.Description("Allow/Restrict Zero")> _
    Public Property ZeroAllowed() As Boolean
        Get
            Return m_ZeroAllowed
        End Get
        Set(ByVal Value As Boolean)
            m_ZeroAllowed = Value
        End Set
    End Property
    ''' <summary>
    ''' On failure e.Cancel keeps focus in the box and the error provider shows the message beside
    ''' the control; success clears it.
    ''' </summary>
    Public Sub NumTxt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox.Validating
        Try
            ZeroValidate()
            Me.ErrorProvider1.SetError(Me, "")
        Catch ex As System.Exception
            e.Cancel = True
            Me.ErrorProvider1.SetError(Me, ex.Message)
        End Try
    End Sub

    Private Sub ZeroValidate()
        ' Val reads only the leading number, so "", "-", "0.00" and "abc" all count as zero.
        If Not m_ZeroAllowed And Val(TextBox.Text) = 0 Then
            Throw New System.Exception("Can Not Be Zero")
        End If
    End Sub

    Private Sub TextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Validated
    End Sub

    ''' <summary>
    ''' Changing it does not reformat the current text; it applies from the next key-up or Value
    ''' assignment.
    ''' </summary>
    Public Property DecimalSpace() As Byte
        Get
            Return Me.m_decimalSpace
        End Get
        Set(ByVal Value As Byte)
            Me.m_decimalSpace = Value
        End Set
    End Property
    Public Property ReadOnlyT() As Boolean
        Get
            Return TextBox.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            TextBox.ReadOnly = value
        End Set
    End Property
End Class
