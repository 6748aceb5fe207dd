' Shows a form with two text lines that closes itself after a set delay. The caller sets TimeOut,
' which also sets the timer's interval, and then calls Start. On the first tick, the form raises
' the shared StatusClosed event with TimeOutText and then closes.
Imports System.drawing

Public Class frmStatus

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Events"

    ''' <summary>
    ''' Shared, so handlers attach to the class rather than to one form, and hear the close of every
    ''' instance.
    ''' </summary>
    Public Shared Event StatusClosed(ByVal timeOutText As String)

#End Region

    Public Property LORVATRO1() As String
        Get
            Return Me.EpOlabel1.Text
        End Get
        Set(ByVal Value As String)
            Me.EpOlabel1.Text = Value
        End Set
    End Property

    Public Property LORVATRO2() As String
        Get
            Return Me.EpOlabel2.Text
        End Get
        Set(ByVal Value As String)
            Me.EpOlabel2.Text = Value
        End Set
    End Property

    Protected pTimeOut As Int32
    Public Property TimeOut() As Int32
        Get
            Return pTimeOut
        End Get
        Set(ByVal Value As Int32)
            pTimeOut = Value
            ' The interval is in milliseconds, so a TimeOut of 3000 closes the form about three
            ' seconds after Start.
            Me.Timer1.Interval = pTimeOut
        End Set
    End Property

    Protected pTimeOutText As String
    Public Property TimeOutText() As String
        Get
            Return pTimeOutText
        End Get
        Set(ByVal Value As String)
            pTimeOutText = Value
        End Set
    End Property

    Public Sub Start()
        Me.Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Raised before Close, so handlers receive TimeOutText while the form is still open.
        RaiseEvent StatusClosed(TimeOutText)
        Me.Close()
    End Sub

    Private Sub frmStatus_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

End Class
