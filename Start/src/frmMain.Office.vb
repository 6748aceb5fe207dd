Imports Office.UI

Partial Class frmMain

    ''' <summary>
    ''' The jobs of Office.UI (014): code-list pickers (their grids carry the column chooser, header
    ''' caption, freezing, XML export and the F9 record view), print, template admin, SQL console
    ''' and the note editor.
    ''' </summary>
    Private Sub AddOfficeEntries()
        AddMenu("Office",
            "Pomery", Act(Sub() Host(New controlC_POMER, "Pomery").Show()),
            "Spôsoby platby", Act(Sub() Host(New controlC_SPOSOB_PLATBA, "Spôsoby platby").Show()),
            "Tituly", Act(Sub() Host(New controlC_TITUL, "Tituly").Show()),
            "Krajiny", Act(Sub() Host(New controlCountryZoznam, "Krajiny").Show()),
            "Konštantné symboly", Act(Sub() Host(New controlKS, "Konštantné symboly").Show()),
            "Tlač konštantného symbolu", Act(Sub() PrintKS()),
            "Tlačové šablóny", Act(Sub() Host(New controlC_META_OBJECT_PRINT, "Tlačové šablóny").Show()),
            "Tlačové šablóny (mini)", Act(Sub() Host(New controlC_META_OBJECT_PRINTmini, "Tlačové šablóny").Show()),
            "SQL konzola", Act(Sub() Call New frmDBMSTable().Show()),
            "Poznámky", Act(Sub() ShowNotes()))
    End Sub

    ''' <summary>Types a lambda as Action for AddMenu.</summary>
    Private Shared Function Act(ByVal a As Action) As Action
        Return a
    End Function

    ''' <summary>Prints the last constant symbol through the templates of object "controlKS".</summary>
    Private Sub PrintKS()
        Dim t As DataTable = New Global.O.STORAGE.CODEBOOK.CC.CC_KS().SELECTDATA()
        If t.Rows.Count = 0 Then Return
        ' The print fill matches the record on the table's first column, so the id goes first.
        t = t.DefaultView.ToTable("C_KS", False, "ID_KS", "NAZ_KS", "KOD_KS", "POZN1", "POZN2")
        Call New cTlac().ShowDialog("controlKS", "C_KS", t, "ID_KS", CInt(t.Rows(t.Rows.Count - 1)("ID_KS")), Nothing, Nothing, False)
    End Sub

    ''' <summary>The note editor under a resize bar that opens and closes it.</summary>
    Private Sub ShowNotes()
        Dim notes As New controlPoznamka With {.Dock = DockStyle.Fill, .Visible = False}
        Dim bar As New controlResizeV With {.Dock = DockStyle.Top}
        AddHandler bar.OnMyClick, Sub(s, e) notes.Visible = bar.IsOpened
        Dim f As New Form With {.Text = "Poznámky", .Size = New Size(560, 340)}
        f.Controls.Add(notes)
        f.Controls.Add(bar)
        f.Show()
    End Sub

End Class
