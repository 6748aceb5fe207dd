Public Class EPOgrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        EPOproperty()
        With Me.TableStyles
            .Clear()
        End With
    End Sub

    Public Sub EPOproperty()
        Try
            With Me
                .BackgroundColor = EPOcolors.backColorControls
                .BorderStyle = System.Windows.Forms.BorderStyle.None
                .CaptionVisible = False
                .FlatMode = True
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)

                .Location = New System.Drawing.Point(0, 0)
                .RowHeaderWidth = 0
                .AllowSorting = True
            End With
        Catch
        End Try
    End Sub

    Public Function VisibleScrollbar() As Boolean
        Try
            For l As Integer = 0 To Me.Controls.Count - 1
                If Me.Controls(l).GetType Is GetType(VScrollBar) Then
                    If Me.Controls(l).Visible Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next
        Catch
            Return False
        End Try
    End Function

    ReadOnly Property MyWidth() As Integer
        Get
            Return Me.Width - 20
        End Get
    End Property

    Public Shared Function Style() As System.Windows.Forms.DataGridTableStyle
        Try
            Dim tableStyle As New System.Windows.Forms.DataGridTableStyle()
            tableStyle.MappingName = "ArrayList"

            With tableStyle
                .AlternatingBackColor = System.Drawing.Color.White
                .BackColor = EPOcolors.backColorControls
                .ForeColor = System.Drawing.Color.Black
                .GridLineColor = System.Drawing.Color.FromArgb(CType(163, Byte), CType(193, Byte), CType(228, Byte))
                .GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
                .HeaderBackColor = System.Drawing.Color.FromArgb(CType(163, Byte), CType(193, Byte), CType(228, Byte))
                .HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                .HeaderForeColor = System.Drawing.Color.Black
                .LinkColor = System.Drawing.Color.Teal
                .SelectionBackColor = EPOcolors.foreColorControls
                .SelectionForeColor = System.Drawing.Color.Blue
                .RowHeadersVisible = False
                .RowHeaderWidth = 5
            End With

            Return tableStyle
        Catch
            MsgBox(Err.Description)
            Return Nothing
        End Try
    End Function

End Class
