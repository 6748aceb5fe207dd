' Owner-drawn tab control that paints its own tabs and uses the painted rectangles to work out
' which tab a mouse press hit. DrawItem stores one cTab per page in HashTab, keyed by page name.
' MouseDown looks up that table, raises a left, middle or right event with the tab name, and
' closes the tab on a middle click. Hit-testing uses only rectangles recorded by earlier draws, so
' entries stay stale until the tabs are redrawn.
Partial Public Class LORVATROTabControl
    Private HashTab As New Collections.Hashtable
    Public Event OnRightMouseButton(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal TabItem As String)
    Public Event OnLeftMouseButton(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal TabItem As String)
    Public Event OnMidleMouseButton(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal TabItem As String)
    ''' <summary>
    ''' Scratch variable reused by the draw handler; it holds no state between calls.
    ''' </summary>
    Dim cTab As cTab

    Public Sub New()
        InitializeComponent()
        AddHandler DrawItem, AddressOf Me.tabControl1_DrawItem
    End Sub
    Private Sub tabControl1_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        ' The old entry for this page is removed first because Hashtable.Add throws on a duplicate
        ' key. Exiting at once avoids enumerating the table after changing it.
        For Each key As Object In HashTab.Keys
            cTab = CType(HashTab.Item(key), cTab)
            If Me.TabPages(e.Index).Name = cTab.TabName Then
                HashTab.Remove(key)
                Exit For
            End If
        Next
        cTab = New cTab
        cTab.Height = e.Bounds.Height
        cTab.Width = e.Bounds.Width
        cTab.X = e.Bounds.X
        cTab.Y = e.Bounds.Y
        cTab.TabInd = e.Index
        cTab.TabName = Me.TabPages(e.Index).Name
        HashTab.Add(Me.TabPages(e.Index).Name, cTab)
        Dim loc As IntPtr = Nothing
        Dim b As Brush
        Dim sb As New System.Drawing.SolidBrush(EPOcolors.backColorControls)
        ' Graphics from the window handle paints the whole area below the tab strip. With a tab
        ' height of 20, it fills from y=20 downward in the background colour.
        loc = Handle
        Dim gLeft As Graphics
        gLeft = Graphics.FromHwnd(loc)
        Dim bounds As New Rectangle(0, e.Bounds.Height, Me.Width, Me.Height)
        gLeft.FillRectangle(sb, bounds)
        Dim bounds2 As Rectangle
        ' Only when the last tab is drawn, the strip to its right is filled, starting 3 pixels
        ' past that tab's right edge.
        If e.Index = Me.TabPages.Count - 1 Then
            bounds2 = New Rectangle(e.Bounds.X + e.Bounds.Width + 3, 0, Me.Width, e.Bounds.Height)
            gLeft.FillRectangle(sb, bounds2)
        End If
        gLeft.Dispose()
        sb.Dispose()
        Dim cf As Color = EPOcolors.foreColorControls
        Dim tabText As String
        tabText = Me.TabPages(e.Index).Text
        Dim sf As System.Drawing.StringFormat
        Dim fn As System.Drawing.Font
        Dim sb2 As Brush
        ' The selected tab gets a foreColor fill with black text in a new regular-style Font.
        ' Other tabs get a background fill and foreColor text in the event's own font. This split
        ' decides what is disposed below.
        If e.Index = Me.SelectedIndex Then
            fn = New Font(e.Font, FontStyle.Regular)
            b = New System.Drawing.SolidBrush(cf)
            sb2 = Brushes.Black
        Else
            fn = e.Font
            b = New System.Drawing.SolidBrush(EPOcolors.backColorControls)
            sb2 = New System.Drawing.SolidBrush(EPOcolors.foreColorControls)
        End If
        sf = New System.Drawing.StringFormat
        sf.Alignment = StringAlignment.Center
        e.Graphics.FillRectangle(b, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        ' Text sits 4 pixels lower than the tab top. Bounds of y=2 and height 20 give a text area
        ' at y=6 with height 16.
        Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y + 4, e.Bounds.Width, e.Bounds.Height - 4)
        e.Graphics.DrawString(tabText, fn, sb2, r, sf)
        sf.Dispose()
        ' The shared Brushes.Black and the event's font are not disposed. Only objects created
        ' here are.
        If e.Index = Me.SelectedIndex Then
            fn.Dispose()
            b.Dispose()
        Else
            b.Dispose()
            sb2.Dispose()
        End If
    End Sub
    Private Sub LORVATROTabControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Dim tabKey As String = Nothing
        Dim SelectedIndex As Integer = -1
        Dim strtab As String = ""
        ' The first stored rectangle containing the point wins. With no match, strtab stays "" and
        ' tabKey stays Nothing.
        For Each key As Object In HashTab.Keys
            Dim foundTab As cTab = CType(HashTab.Item(key), cTab)
            If foundTab.IsTabIndex(e.X, e.Y) Then
                SelectedIndex = foundTab.TabInd
                strtab = foundTab.TabName
                tabKey = CStr(key)
                Exit For
            End If
        Next
        Try
            If e.Button = MouseButtons.Left Then
                RaiseEvent OnLeftMouseButton(sender, e, strtab)
            ElseIf e.Button = MouseButtons.Middle Then
                RaiseEvent OnMidleMouseButton(sender, e, strtab)
                ' The name indexer returns Nothing for an unknown name, which drops a stale table
                ' entry instead of removing a page.
                Dim tpg As TabPage = Me.TabPages(strtab)
                If tpg Is Nothing Then
                    If tabKey IsNot Nothing Then HashTab.Remove(tabKey)
                Else
                    ' Names are compared in upper case, so TABLOCALDIR and TABPAGE are never
                    ' closed in any letter case.
                    If tpg.Name.ToUpper <> "TABLOCALDIR" And tpg.Name.ToUpper <> "TABPAGE" Then
                        Me.TabPages.Remove(tpg)
                        HashTab.Remove(tabKey)
                        Try
                            ' The previous tab is selected only if the closed index was 2 or more.
                            ' Closing index 3 selects 2, while closing index 0 or 1 leaves
                            ' selection to the control.
                            If SelectedIndex - 1 > 0 Then Me.SelectedIndex = SelectedIndex - 1
                        Catch
                        End Try
                    End If
                End If
            ElseIf e.Button = MouseButtons.Right Then
                RaiseEvent OnRightMouseButton(sender, e, strtab)
            End If
        Catch
            MsgBox(Err.Description)
        End Try
    End Sub
End Class

''' <summary>
''' Position, size, index and name of one drawn tab, as recorded by the draw handler.
''' </summary>
Public Class cTab
    Private pX As Integer
    Private pY As Integer
    Private pWidth As Integer
    Private pHeight As Integer
    Private pTabInd As Integer
    Private pTabName As String

    Public Property X() As Integer
        Get
            Return pX
        End Get
        Set(ByVal Value As Integer)
            pX = Value
        End Set
    End Property

    Public Property Y() As Integer
        Get
            Return pY
        End Get
        Set(ByVal Value As Integer)
            pY = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return pWidth
        End Get
        Set(ByVal Value As Integer)
            pWidth = Value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return pHeight
        End Get
        Set(ByVal Value As Integer)
            pHeight = Value
        End Set
    End Property

    Public Property TabInd() As Integer
        Get
            Return pTabInd
        End Get
        Set(ByVal Value As Integer)
            pTabInd = Value
        End Set
    End Property

    Public Property TabName() As String
        Get
            Return pTabName
        End Get
        Set(ByVal Value As String)
            pTabName = Value
        End Set
    End Property

    ''' <summary>
    ''' Both edges are inclusive: X=10, Width=50 matches ex from 10 to 60, so neighbouring tabs
    ''' sharing an edge both match.
    ''' </summary>
    Public Function IsTabIndex(ByVal ex As Integer, ByVal ey As Integer) As Boolean
        If pX <= ex AndAlso ex <= pX + pWidth AndAlso pY <= ey AndAlso ey <= pY + pHeight Then
            Return True
        End If
        Return False
    End Function
End Class
