''' <summary>
''' Wraps CheckBox1 in a user control and passes through its Checked state, caption and background
''' colour. Mouse down and up on the checkbox are routed to the control's overrides, which shift it
''' one pixel and back for a pressed look and then raise the control's own events. Each CheckBox1
''' check change is re-raised as both CheckedChanged and myCheckedChanged. Mouse movement over
''' either starts Timer1.
''' </summary>
Public Class EPOcheckbox

    Private pCaption As String
    Private pRectangle As Boolean
    Private pMouse As Point

    Event myCheckedChanged(sender As Object, e As EventArgs)
    Event CheckedChanged(sender As Object, e As EventArgs)

    Public Sub New()

        ' Construcción de la clase base.
        MyBase.New()

        ' Llamada exigida por el diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    Public Property [Checked]() As Boolean
        Get

            Return CheckBox1.Checked


        End Get
        Set(ByVal Value As Boolean)
            CheckBox1.Checked = Value
        End Set

    End Property

    ReadOnly Property checkState() As Boolean
        Get
            ' The CheckState value is converted to Boolean, so Unchecked gives False and both
            ' Checked and Indeterminate give True.
            checkState = CheckBox1.CheckState
        End Get
    End Property
    ''' <summary>
    ''' Shifts the checkbox one pixel right and down, then raises the control's MouseDown through
    ''' the base.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim newlocation As Point = Me.CheckBox1.Location
        newlocation.X += 1
        newlocation.Y += 1
        Me.CheckBox1.Location = newlocation
        MyBase.OnMouseDown(e)


    End Sub
    ''' <summary>
    ''' Reverses the one-pixel shift from OnMouseDown and raises MouseUp.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim newlocation As Point = Me.CheckBox1.Location
        newlocation.X -= 1
        newlocation.Y -= 1
        Me.CheckBox1.Location = newlocation
        MyBase.OnMouseUp(e)

    End Sub

    Private Sub CheckBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox1.MouseDown
        OnMouseDown(e)

    End Sub
    Private Sub CheckBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox1.MouseUp
        OnMouseUp(e)

    End Sub
    Public Property Caption() As String
        Get
            Return pCaption
        End Get
        Set(ByVal Value As String)
            pCaption = Value
            CheckBox1.Text = pCaption
        End Set

    End Property

   
    ''' <summary>
    ''' Base is not called, so the control's MouseMove event is never raised. Enabling the timer
    ''' already starts it, and Start is repeated on every move.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        Timer1.Enabled = True
        Timer1.Start()

    End Sub

    Private Sub CheckBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox1.MouseMove
        OnMouseMove(e)
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Both events carry CheckBox1 as sender, not this control.
        RaiseEvent CheckedChanged(sender, e)
        RaiseEvent myCheckedChanged(sender, e)
    End Sub

   
    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)

        ' Keeps the inner checkbox background matching whenever the control's BackColor changes
        ' after loading.
        Me.CheckBox1.BackColor = Me.BackColor
        MyBase.OnBackColorChanged(e)
    End Sub

    Private Sub EPOcheckbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Matches the checkbox to the background set before the first load.
        Me.CheckBox1.BackColor = Me.BackColor
    End Sub
End Class
