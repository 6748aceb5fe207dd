/*
 * Drives the Office.UI screens through their real classes, reaching private fields and handlers by
 * reflection, in Mixed mode with the server connection string from config\DBMSsettings.xml. Modal
 * windows are answered from Application.Idle handlers registered before the call that opens them.
 * Answer keeps its handlers in the static answers list so Dispose detaches any that never fired,
 * and Boxes detaches its own when its action ends. Tests add rows with fresh names or ids and
 * delete them in finally blocks, and AsUser switches the user id and clears the layouts stored for
 * it.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using O.STORAGE.CODEBOOK.CC;
using O.STORAGE.CORE.CCORE;
using Office.UI;
using Xunit;

[CollectionDefinition("Office", DisableParallelization = true)]
public class OfficeCollection { }

/// <summary>
/// 014 Office.UI: the screens through their real classes, on the local data files (DATA\*.sql) and the MariaDB of
/// .ci/mariadb.sh in Mixed mode, as the program runs. Modal windows are answered once the message loop idles.
/// </summary>
[Collection("Office")]
public class OfficeUITests : IDisposable
{
    /// <summary>
    /// Static so that helpers can add to it; a handler that fired has already left
    /// Application.Idle, and removing it again in Dispose does nothing.
    /// </summary>
    static readonly List<EventHandler> answers = new List<EventHandler>();
    /// <summary>
    /// Read before the constructor sets Mixed; tests that switch to Online rely on Dispose to
    /// restore it.
    /// </summary>
    readonly O.VAR.eMode mode = O.VAR.SharedVariables.Mode;

    public OfficeUITests()
    {
        MAIN.VAR.SharedVariables.Culture = new System.Globalization.CultureInfo("sk-SK");
        O.VAR.SharedVariables.DesignMode = false;
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Mixed;
        string cs = new LoginDBMS.cLoadConnString().LoadConnectionString(Path.Combine(Environment.CurrentDirectory, "config", "DBMSsettings.xml"));
        if (O.VAR.Connect.ConnectionStringServer != cs) O.VAR.Connect.ConnectionStringServer = cs;
    }

    public void Dispose()
    {
        foreach (EventHandler h in answers) Application.Idle -= h;
        answers.Clear();
        O.VAR.SharedVariables.Mode = mode;
    }

    internal static T F<T>(object o, string name)
    {
        // Private fields declared on a base type are not found; an unknown name makes GetValue
        // throw NullReferenceException.
        return (T)o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).GetValue(o);
    }

    internal static object Call(object o, string name, params object[] args)
    {
        Type t = o.GetType();
        MethodInfo m = null;
        // Climbs the base types until one has the method, which reaches private handlers declared
        // on a base class. If none has it, t becomes null and GetMethod throws
        // NullReferenceException; an overloaded name throws AmbiguousMatchException.
        while (m == null) { m = t.GetMethod(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance); t = t.BaseType; }
        return m.Invoke(o, args);
    }

    /// <summary>
    /// Presses a key through the protected OnKeyDown, with no real key message; for grids, this is
    /// how Delete, Insert and F9 arrive.
    /// </summary>
    internal static void Key(Control c, Keys k) { Call(c, "OnKeyDown", new KeyEventArgs(k)); }

    [Fact]
    public void GridHeaderTakesTheCaptionOfTheGermanOrCzechCulture()
    {
        var ht = new System.Collections.Hashtable { { "GER", "Name" }, { "CZ", "Jméno" }, { "ENG", "Name (en)" } };
        MAIN.VAR.SharedVariables.Culture = new System.Globalization.CultureInfo("de-DE");
        // ENG's caption differs from GER's, so a German culture falling back to ENG would give
        // Name (en) and fail.
        Assert.Equal("Name", Call(new GridView(), "FindLanguageHeaderText", ht));
        MAIN.VAR.SharedVariables.Culture = new System.Globalization.CultureInfo("cs-CZ");
        Assert.Equal("Jméno", Call(new GridView(), "FindLanguageHeaderText", ht));
    }

    /// <summary>Runs act on the next visible window that match picks, once the message loop idles.</summary>
    internal static void Answer(Func<Form, bool> match, Action<Form> act)
    {
        EventHandler h = null;
        h = (s, e) =>
        {
            // The handler detaches itself before act, so nested idle passes during act do not
            // answer again. It does not close the window, so act must click a button, set
            // DialogResult or close it.
            foreach (Form f in Application.OpenForms)
                if (f.Visible && match(f)) { Application.Idle -= h; act(f); return; }
        };
        answers.Add(h);
        Application.Idle += h;
    }

    internal static void Answer<T>(Action<T> act) where T : Form { Answer(f => f is T, f => act((T)f)); }

    /// <summary>
    /// Runs a while every message box that opens (MAIN.UI's or a plain one) is answered with OK/Yes, or with
    /// Cancel/No; returns how many were answered.
    /// </summary>
    internal static int Boxes(bool yes, Action a)
    {
        int n = 0;
        EventHandler h = (s, e) =>
        {
            // Each idle pass answers one box and returns, so boxes that follow each other are
            // counted one by one: Boxes(false, delete) returning 1 means one question came and was
            // declined. MAIN.UI's box is answered through its own button handler. Other visible
            // modal forms whose type name contains MessageBox get a DialogResult, which closes
            // them and ends their ShowDialog.
            foreach (Form f in Application.OpenForms)
                if (f.Visible && f is MAIN.UI.msgboxLORVATRO) { n++; Call(f, yes ? "btnOK_Click" : "btnCancel_Click", null, EventArgs.Empty); return; }
                else if (f.Visible && f.Modal && f.GetType().Name.Contains("MessageBox")) { n++; f.DialogResult = yes ? DialogResult.Yes : DialogResult.No; return; }
        };
        Application.Idle += h;
        // Detached even when a throws, so boxes of later steps are not answered.
        try { a(); } finally { Application.Idle -= h; }
        return n;
    }

    internal static Form Show(Control c)
    {
        Form f = new Form();
        c.Dock = DockStyle.Fill;
        f.Controls.Add(c);
        // Shown inside Boxes(true) so that any box raised while loading is confirmed; DoEvents
        // lets the load handlers run before the caller reads the control.
        Boxes(true, () => { f.Show(); Application.DoEvents(); });
        return f;
    }

    static IEnumerable<Control> All(Control c)
    {
        foreach (Control x in c.Controls) { yield return x; foreach (Control y in All(x)) yield return y; }
    }

    static string NewName() { return "T" + Guid.NewGuid().ToString("N").Substring(0, 8); }

    static void Edit(GridView g, string col, int row, object value)
    {
        g[col, row].Value = value;
        // Setting Value alone ends no edit; OnCellEndEdit runs the grid's end-of-edit handling, as
        // after typing.
        Call(g, "OnCellEndEdit", new DataGridViewCellEventArgs(g.Columns[col].Index, row));
    }

    static void Filter(controlF cf, string col, string value)
    {
        ComboBox pole = F<ComboBox>(cf, "comPole");
        // With no matching column, the selection stays as it was; with several, the last one wins.
        // Return then applies the filter, as Enter in the value box would.
        foreach (myColumns m in pole.Items) if (m.ColumnName == col) pole.SelectedItem = m;
        F<ComboBox>(cf, "comHodnota").Text = value;
        Call(cf, "comHodnota_KeyDown", null, new KeyEventArgs(Keys.Return));
    }

    [Theory]
    [InlineData(typeof(controlC_POMER), "NAZOV")]
    [InlineData(typeof(controlC_SPOSOB_PLATBA), "N_SPOSOB_PLATBA")]
    [InlineData(typeof(controlC_TITUL), "SKR_TITUL")]
    [InlineData(typeof(controlCountryZoznam), "XSTATE")]
    [InlineData(typeof(controlKS), "NAZ_KS")]
    public void CodeListAddsEditsFiltersCountsAndDeletesAfterConfirmation(Type type, string col)
    {
        // Each case names a code-list control and a text column of its grid; every one must have
        // epOgrid1, controlF1 and controlDatabase1.
        UserControl c = (UserControl)Activator.CreateInstance(type);
        using (Show(c))
        {
            GridView g = F<GridView>(c, "epOgrid1");
            controlF cf = F<controlF>(c, "controlF1");
            controlDatabase db = F<controlDatabase>(c, "controlDatabase1");
            // Counts are taken relative to before, since rows of earlier runs may remain.
            int before = g.Rows.Count;
            db.btnPlus.PerformClick();
            Assert.Equal(before + 1, cf.controlPocetZaznamov1.Celkom);
            string name = NewName();
            Edit(g, col, g.Rows.Count - 1, name);
            db.btnRefresh.PerformClick();
            // The name still being on the last row after btnRefresh reloads shows that it was
            // stored, not only typed.
            Assert.Equal(name, g[col, g.Rows.Count - 1].Value);

            Filter(cf, col, NewName());
            // A fresh name matches no row, so btnMinus on the empty filtered list must open no
            // box; linkFilter_LinkClicked then clears the filter.
            Assert.Equal(0, Boxes(true, () => db.btnMinus.PerformClick()));
            Call(cf, "linkFilter_LinkClicked", null, null);
            Filter(cf, col, name);
            Assert.Equal(1, cf.controlPocetZaznamov1.Celkom);
            Call(cf, "linkFilter_LinkClicked", null, null);
            Assert.Equal(before + 1, cf.controlPocetZaznamov1.Celkom);

            g.CurrentCell = g[col, g.Rows.Count - 1];
            // Declining the delete question keeps the row; confirming removes it, as the refreshed
            // count shows.
            Assert.Equal(1, Boxes(false, () => Key(g, Keys.Delete)));
            Assert.Equal(before + 1, g.Rows.Count);
            Assert.Equal(1, Boxes(true, () => Key(g, Keys.Delete)));
            Boxes(true, () => db.btnRefresh.PerformClick());
            Assert.Equal(before, g.Rows.Count);
        }
    }

    /// <summary>A constant symbol added through controlKS for the grid tests; removed afterwards.</summary>
    static void WithKS(Action<controlKS, GridView, int> act)
    {
        controlKS c = new controlKS();
        using (Show(c))
        {
            GridView g = F<GridView>(c, "epOgrid1");
            F<controlDatabase>(c, "controlDatabase1").btnPlus.PerformClick();
            // The ID_KS of the new last row names the symbol (KS plus the id) and lets finally
            // delete it even if act fails.
            int row = g.Rows.Count - 1, id = Convert.ToInt32(g["ID_KS", row].Value);
            try { Edit(g, "NAZ_KS", row, "KS" + id); act(c, g, row); }
            finally { new CC_KS(id.ToString()).DELETE(); }
        }
    }

    /// <summary>
    /// The form is shown so the grid is set up as on opening, with the layout of the current user.
    /// </summary>
    static GridView NewKSGrid() { controlKS c = new controlKS(); Show(c); return F<GridView>(c, "epOgrid1"); }

    static void AsUser(int user, Action a, string form = "controlKS")
    {
        // The layouts stored for this form's epOgrid1 and user are removed locally and on the
        // server, and the id is restored, even if a fails; each test uses its own id, from 9101 to
        // 9105.
        int was = O.STORAGE.CORE.SharedVariables.UserID;
        O.STORAGE.CORE.SharedVariables.UserID = user;
        try { a(); }
        finally
        {
            new iCMETA_OBJECT_DATAGRID().DeleteRecord(form, "epOgrid1", user);
            // The server copy holds the names encrypted, so it is cleared by user.
            using (var d = new System.Data.Odbc.OdbcCommand("DELETE FROM META_OBJECT_DATAGRID WHERE ID_PERSON = ?", O.VAR.Connect.ConnectionServer))
            { d.Parameters.AddWithValue("p", user); d.ExecuteNonQuery(); }
            O.STORAGE.CORE.SharedVariables.UserID = was;
        }
    }

    /// <summary>Answers the next file dialog with this file and its Open/Save button.</summary>
    static void FileDialog(string file, string button)
    {
        // Mono's dialog opens on the desktop folder and stops on a box of its own where there is none
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop, Environment.SpecialFolderOption.DoNotVerify));
        // Call this before the action that opens the dialog. Only enabled, visible combo boxes
        // wider than 150 pixels get the path, and the button is matched with its & mnemonics
        // removed.
        Answer(f => f.GetType().FullName.Contains("CommonDialog"), f =>
        {
            foreach (Control x in All(f)) if (x is ComboBox && x.Enabled && x.Visible && x.Width > 150) x.Text = file;
            foreach (Control x in All(f)) if (x is Button && x.Text.Replace("&", "") == button) { ((Button)x).PerformClick(); return; }
        });
    }

    [Fact]
    public void CountryFlagPickedForARowIsStored()
    {
        string png = Path.Combine(Path.GetTempPath(), NewName() + ".png");
        using (var b = new System.Drawing.Bitmap(4, 3)) b.Save(png, System.Drawing.Imaging.ImageFormat.Png);
        controlCountryZoznam c = new controlCountryZoznam();
        using (Show(c))
        {
            GridView g = F<GridView>(c, "epOgrid1");
            F<controlDatabase>(c, "controlDatabase1").btnPlus.PerformClick();
            int row = g.Rows.Count - 1, id = Convert.ToInt32(g["ID_STATE", row].Value);
            try
            {
                g.CurrentCell = g["XSTATE", row];
                // Registered first, since the click on the XSOURCE cell opens the dialog modally.
                FileDialog(png, "Open");
                Call(c, "epOgrid1_CellClick", g, new DataGridViewCellEventArgs(g.Columns["XSOURCE"].Index, row));
                F<controlDatabase>(c, "controlDatabase1").btnRefresh.PerformClick();
                Assert.Equal(png, g["XSOURCE", row].Value);
                byte[] flag = (byte[])F<DataTable>(c, "myTable").Select("ID_STATE=" + id)[0]["XFLAG"];
                // Only the first file-length bytes of XFLAG are compared, so a longer stored value
                // still passes.
                Assert.Equal(File.ReadAllBytes(png), flag.Take((int)new FileInfo(png).Length));
            }
            finally { new CC_STATE(id.ToString()).DELETE(); File.Delete(png); }
        }
    }

    [Fact]
    public void ColumnChooserHidesAColumnForThisUserOnly()
    {
        AsUser(9101, () =>
        {
            WithKS((c, g, row) =>
            {
                Answer<frmColumns>(fc =>
                {
                    // Each node's Tag is a grid column index; unchecking KOD_KS's node and saving
                    // hides that column.
                    foreach (TreeNode n in F<TreeView>(fc, "treeViewColumns").Nodes)
                        if ((int)n.Tag == g.Columns["KOD_KS"].Index) n.Checked = false;
                    Call(fc, "btnSave_myClick", null, EventArgs.Empty);
                });
                Call(g, "pEditVisible_click", null, EventArgs.Empty);
                Assert.False(g.Columns["KOD_KS"].Visible);
            });
            // A new grid for 9101 still hides the column and one for 9102 shows it, so the layout
            // is kept per user; the inner AsUser clears 9102's layout and restores 9101.
            Assert.False(NewKSGrid().Columns["KOD_KS"].Visible);
            AsUser(9102, () => Assert.True(NewKSGrid().Columns["KOD_KS"].Visible));
        });
    }

    [Fact]
    public void MiddleDoubleClickOnAHeaderEditsAndStoresItsCaption()
    {
        AsUser(9103, () =>
        {
            WithKS((c, g, row) =>
            {
                Answer<frmHeaderCaption>(h => { h.ColumnCaption = "Názov symbolu"; Call(h, "btnOK_Click", null, EventArgs.Empty); });
                // Row index -1 is the header row; the middle button with two clicks makes the
                // double click that opens frmHeaderCaption.
                Call(g, "OnColumnHeaderMouseDoubleClick", new DataGridViewCellMouseEventArgs(g.Columns["NAZ_KS"].Index, -1, 0, 0,
                    new MouseEventArgs(MouseButtons.Middle, 2, 0, 0, 0)));
                Assert.Equal("Názov symbolu", g.Columns["NAZ_KS"].HeaderText);
            });
            // A fresh grid shows the caption, so it was stored, not only set.
            Assert.Equal("Názov symbolu", NewKSGrid().Columns["NAZ_KS"].HeaderText);
        });
    }

    /// <summary>Pomery, a list whose grid has no NameForGrid: its layout goes under the control's name.</summary>
    static GridView NewPomerGrid(out controlC_POMER c) { c = new controlC_POMER(); Show(c); return F<GridView>(c, "epOgrid1"); }

    [Fact]
    public void ColumnChooserOfAListWithoutGridNameKeepsTheHiddenColumnOnReopening()
    {
        // Cleared under controlC_POMER, the name this grid's layout is stored under.
        AsUser(9104, () =>
        {
            controlC_POMER c;
            GridView g = NewPomerGrid(out c);
            Answer<frmColumns>(fc =>
            {
                foreach (TreeNode n in F<TreeView>(fc, "treeViewColumns").Nodes)
                    if ((int)n.Tag == g.Columns["POZN1"].Index) n.Checked = false;
                Call(fc, "btnSave_myClick", null, EventArgs.Empty);
            });
            Call(g, "pEditVisible_click", null, EventArgs.Empty);
            Assert.False(NewPomerGrid(out c).Columns["POZN1"].Visible);
        }, "controlC_POMER");
    }

    [Fact]
    public void CaptionChangeWithoutALayoutKeepsAllColumnsAndDeleteTakesTheSelectedRecord()
    {
        AsUser(9105, () =>
        {
            controlC_POMER c;
            GridView g = NewPomerGrid(out c);
            int columns = g.Columns.Count;
            Answer<frmHeaderCaption>(h => { h.ColumnCaption = "Názov pomeru"; Call(h, "btnOK_Click", null, EventArgs.Empty); });
            Call(g, "OnColumnHeaderMouseDoubleClick", new DataGridViewCellMouseEventArgs(g.Columns["NAZOV"].Index, -1, 0, 0,
                new MouseEventArgs(MouseButtons.Middle, 2, 0, 0, 0)));
            g = NewPomerGrid(out c);
            // A reopened grid that has only a caption stored must still have all its columns.
            Assert.Equal(columns, g.Columns.Count);
            Assert.Equal("Názov pomeru", g.Columns["NAZOV"].HeaderText);
            controlDatabase db = F<controlDatabase>(c, "controlDatabase1");
            db.btnPlus.PerformClick();
            db.btnPlus.PerformClick();
            Func<int, int> id = r => Convert.ToInt32(((DataRowView)g.Rows[r].DataBoundItem)["ID_POMER"]);
            // The second-to-last new row is selected, so a delete that took the last row would
            // fail both checks.
            int row = g.Rows.Count - 2, picked = id(row), other = id(row + 1);
            try
            {
                g.CurrentCell = g["NAZOV", row];
                Assert.Equal(1, Boxes(true, () => Key(g, Keys.Delete)));
                var ids = new CC_POMER().SELECTDATA().Rows.Cast<DataRow>().Select(r => Convert.ToInt32(r["ID_POMER"])).ToList();
                Assert.DoesNotContain(picked, ids);
                Assert.Contains(other, ids);
            }
            finally { new CC_POMER(picked.ToString()).DELETE(); new CC_POMER(other.ToString()).DELETE(); }
        }, "controlC_POMER");
    }

    [Fact]
    public void SaveXmlOfAListWithoutGridNameWritesItsRows()
    {
        string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xml");
        controlC_POMER c;
        GridView g = NewPomerGrid(out c);
        F<controlDatabase>(c, "controlDatabase1").btnPlus.PerformClick();
        int row = g.Rows.Count - 1, id = Convert.ToInt32(g["ID_POMER", row].Value);
        try
        {
            Edit(g, "NAZOV", row, "XML" + id);
            // SaveXML must raise no box; the XML table is named after the control and the column
            // after its caption, Názov.
            Assert.Equal(0, Boxes(true, () => Call(g, "SaveXML", file)));
            DataSet ds = new DataSet();
            ds.ReadXml(file);
            Assert.Contains(ds.Tables["controlC_POMER"].Rows.Cast<DataRow>(), r => (string)r["Názov"] == "XML" + id);
        }
        finally { new CC_POMER(id.ToString()).DELETE(); File.Delete(file); }
    }

    [Fact]
    public void FreezingTheCurrentColumnAndUnfreezingAll()
    {
        WithKS((c, g, row) =>
        {
            g.CurrentCell = g["KOD_KS", row];
            Call(g, "pEditFrozen_click", null, EventArgs.Empty);
            Assert.True(g.Columns["KOD_KS"].Frozen);
            Call(g, "pEditUnfrozen_click", null, EventArgs.Empty);
            // -1 means that no column is frozen any more.
            Assert.Equal(-1, g.FindFrozenCollumn());
        });
    }

    [Fact]
    public void SaveXmlWritesVisibleColumnsUnderTheirCaptions()
    {
        string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xml");
        WithKS((c, g, row) =>
        {
            g.Columns["POZN1"].Visible = false;
            g.Columns["NAZ_KS"].HeaderText = "Nazov";
            // The hidden POZN1 must be left out, and NAZ_KS must appear under its header text, in
            // a table named after the control.
            Assert.True((bool)Call(g, "SaveXML", file));
            DataSet ds = new DataSet();
            ds.ReadXml(file);
            DataTable t = ds.Tables["controlKS"];
            Assert.False(t.Columns.Contains("POZN1"));
            Assert.Contains(t.Rows.Cast<DataRow>(), r => (string)r["Nazov"] == "KS" + g["ID_KS", row].Value);
        });
        File.Delete(file);
    }

    [Fact]
    public void F9RecordViewWritesTheEditedValueBackAndStoresIt()
    {
        WithKS((c, g, row) =>
        {
            g.CurrentCell = g["NAZ_KS", row];
            Answer<frmTestGrid>(t =>
            {
                // Each row of t.g is a field, with its name in cell 0 and its value in cell 2;
                // setting DialogResult closes the window and accepts the change.
                foreach (DataGridViewRow r in t.g.Rows) if ((string)r.Cells[0].Value == "NAZ_KS") r.Cells[2].Value = "F9 záznam";
                t.DialogResult = DialogResult.OK;
            });
            Key(g, Keys.F9);
            Assert.Equal("F9 záznam", g["NAZ_KS", row].Value);
            int id = Convert.ToInt32(g["ID_KS", row].Value);
            // The value is checked in the grid and again in the rows CC_KS reads from storage.
            Assert.Contains(new CC_KS().SELECTDATA().Rows.Cast<DataRow>(), r => Convert.ToInt32(r["ID_KS"]) == id && (string)r["NAZ_KS"] == "F9 záznam");
        });
    }

    static string NewRtf(string text)
    {
        // Each template gets its own folder, so down.zip and the unpacked file stay apart from
        // other tests.
        string dir = Path.Combine(Path.GetTempPath(), "tpl" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        string rtf = Path.Combine(dir, NewName() + ".rtf");
        File.WriteAllText(rtf, text);
        return rtf;
    }

    [Fact]
    public void TemplateAdminUploadsSyncsDownloadsAndDeletes()
    {
        // Online: the file itself is stored on the server only, so a download reads it there.
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Online;
        string rtf = NewRtf("old");
        controlC_META_OBJECT_PRINT c = new controlC_META_OBJECT_PRINT();
        using (Show(c))
        {
            GridView g = F<GridView>(c, "epOgrid1");
            int before = g.Rows.Count;
            // A FileDrop of the one template, passed to the drop handler as if it were dragged
            // onto the grid; no box may appear.
            DragEventArgs drop = new DragEventArgs(new DataObject(DataFormats.FileDrop, new[] { rtf }), 0, 0, 0, DragDropEffects.All, DragDropEffects.Link);
            Assert.Equal(0, Boxes(true, () => Call(c, "epOgrid1_DragDrop", g, drop)));
            Assert.Equal(before + 1, g.Rows.Count);
            int row = g.Rows.Count - 1;
            Assert.Equal(Path.GetFileNameWithoutExtension(rtf), g["METANAME", row].Value);
            g.CurrentCell = g["METAOBJECT", row];
            Edit(g, "METAOBJECT", row, "controlKS");

            File.WriteAllText(rtf, "newer");
            // Rewritten and dated a minute ahead so that it counts as newer; Apply then asks once
            // and, when confirmed, stores the new content.
            File.SetLastWriteTime(rtf, DateTime.Now.AddMinutes(1));
            Assert.Equal(1, Boxes(true, () => Call(c, "btnApply_myClick", null, EventArgs.Empty)));
            File.Delete(rtf);
            string target = Path.Combine(Path.GetDirectoryName(rtf), "down.zip");
            FileDialog(target, "Save");
            // With the local file deleted, the single box of the download is answered No, and the
            // template must reappear beside down.zip with the newer text.
            Assert.Equal(1, Boxes(false, () => Call(c, "btnDownload_myClick", null, EventArgs.Empty)));
            Assert.Equal("newer", File.ReadAllText(rtf));

            Assert.Equal(1, Boxes(true, () => Key(g, Keys.Delete)));
            Boxes(true, () => F<controlDatabase>(c, "controlDatabase1").btnRefresh.PerformClick());
            Assert.Equal(before, g.Rows.Count);
        }
    }

    [Fact]
    public void MiniTemplateListAddsUploadsAndDeletesAfterConfirmation()
    {
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Online;
        string rtf = NewRtf("mini");
        controlC_META_OBJECT_PRINTmini c = new controlC_META_OBJECT_PRINTmini();
        using (Show(c))
        {
            GridView g = F<GridView>(c, "epOgrid1");
            int before = g.Rows.Count;
            Boxes(true, () => F<controlDatabase>(c, "controlDatabase1").btnPlus.PerformClick());
            DragEventArgs drop = new DragEventArgs(new DataObject(DataFormats.FileDrop, new[] { rtf }), 0, 0, 0, DragDropEffects.All, DragDropEffects.Link);
            Boxes(true, () => Call(c, "epOgrid1_DragDrop", g, drop));
            // Plus and the drop add one row each, so the count grows by 2; the dropped row is
            // last.
            Assert.Equal(before + 2, g.Rows.Count);
            Assert.EndsWith(Path.GetFileNameWithoutExtension(rtf) + ".zip", (string)g["METAFILE", g.Rows.Count - 1].Value);
            for (int i = 0; i < 2; i++)
            {
                g.CurrentCell = g["METAFILE", g.Rows.Count - 1];
                Assert.Equal(1, Boxes(true, () => Key(g, Keys.Delete)));
            }
            Boxes(true, () => F<controlDatabase>(c, "controlDatabase1").btnRefresh.PerformClick());
            Assert.Equal(before, g.Rows.Count);
        }
    }

    /// <summary>Prints record 7 of a two-row table through a template of a new object; returns the template.</summary>
    static void Print(string ext, string text, Action<string, string> check)
    {
        string obj = NewName(), file = NewRtf(text);
        // Arguments are evaluated left to right: File.Move gets the .rtf path, and then file takes
        // the new path with ext.
        File.Move(file, file = Path.ChangeExtension(file, ext));
        // The uploaded template is linked to obj, a fresh object name that no other template
        // carries.
        int id = new iCMETA_OBJECT_PRINT().UploadFile(file, "", "");
        new CMETA_OBJECT_PRINT(id.ToString()) { FLUSH = true }.METAOBJECT = obj;
        try
        {
            // Two records, so printing record 7 must pick Sedem, not Päť of record 5.
            DataTable t = new DataTable("OFFICE_" + obj);
            t.Columns.Add("ID_KS", typeof(int));
            t.Columns.Add("NAZ_KS");
            t.Rows.Add(5, "Päť");
            t.Rows.Add(7, "Sedem");
            Answer<frmTlac>(f => Call(f, "btnOK_myClick", null, EventArgs.Empty));
            Boxes(true, () => new cTlac().ShowDialog(obj, t.TableName, t, "ID_KS", 7, null, null, false));
            check(file, t.TableName);
        }
        finally { new CMETA_OBJECT_PRINT(id.ToString()).DELETE(); }
    }

    [Fact]
    public void PrintFillsTheChosenRtfTemplateWithTheRecordAndOpensIt()
    {
        // The filled copy is the template path with _tmp before .rtf, read in the system's default
        // encoding; X1_NAZ_KS has become record 7's name.
        Print(".rtf", @"{\rtf1 Symbol: (%X1_NAZ_KS%)}", (rtf, table) =>
            Assert.Contains("Symbol: Sedem", File.ReadAllText(rtf.Replace(".rtf", "_tmp.rtf"), System.Text.Encoding.Default)));
    }

    [Fact]
    public void PrintOfACrystalReportExportsTheRecordAndShowsTheReportFile()
    {
        string shown = null;
        // Registered before Print, since the report window opens during printing; the viewer's
        // text names the report file, and the window is closed at once.
        Answer<frmZostava>(z => { shown = z.crv.Text; z.Close(); });
        Print(".rpt", "report", (rpt, table) =>
        {
            Assert.Equal("Report: " + rpt, shown);
            // The exported table holds both rows, not only record 7, and is dropped after the
            // check.
            Assert.Equal(2, new iCDBMS().LoadTable("SELECT * FROM " + table, false).Rows.Count);
            new iCDBMS().Execute("DROP TABLE " + table);
        });
    }

    [Fact]
    public void SqlConsoleRunsStatementsKeepsHistoryDecryptsOnYesAndSavesToMdb()
    {
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Mixed; // the program's mode
        string t = "OFFICE_" + NewName();
        frmDBMSTable f = new frmDBMSTable();
        f.Show();
        try
        {
            // Text in txtSQL runs through btnDo_myClick, and text in txtExecute through
            // btnExecute_myClick.
            Action<string, string> run = (box, sql) => { F<TextBox>(f, box).Text = sql; Call(f, box == "txtSQL" ? "btnDo_myClick" : "btnExecute_myClick", null, EventArgs.Empty); };
            run("txtExecute", "CREATE TABLE " + t + " (ID int, NAME varchar(50))");
            run("txtExecute", "INSERT INTO " + t + " (ID, NAME) VALUES (1, '" + O.SS.EncryptEngine.ConvertToEncrypted("tajné") + "')");
            run("txtSQL", "SELECT ID, NAME FROM " + t);
            Assert.Equal("1", F<Label>(f, "lblPocet").Text);

            F<TextBox>(f, "txtSQL").Text = "";
            // The history window is answered with its last row, expected to be the query just run,
            // which must return to txtSQL.
            Answer<frmSQLHistory>(h => { h.epOgrid1.CurrentCell = h.epOgrid1["XSQL", h.epOgrid1.Rows.Count - 1]; Call(h, "Choose"); });
            Call(f, "btnHistory_myClick", null, EventArgs.Empty);
            Assert.Equal("SELECT ID, NAME FROM " + t, F<TextBox>(f, "txtSQL").Text);

            F<TextBox>(f, "txtTabulka").Text = t;
            F<TextBox>(f, "txtIndex").Text = "ID";
            F<CheckBox>(f, "chboxKodovanie").Checked = true;
            Func<object> name = () => new iCDBMS().LoadTable("SELECT NAME FROM " + t, false).Rows[0][0];
            // Declining the one question leaves the name encrypted (still starting with *);
            // accepting answers two boxes, and the name reads tajné again.
            Assert.Equal(1, Boxes(false, () => Call(f, "btnVykonaj_myClick", null, EventArgs.Empty)));
            Assert.StartsWith("*", (string)name());
            Assert.Equal(2, Boxes(true, () => Call(f, "btnVykonaj_myClick", null, EventArgs.Empty)));
            Assert.Equal("tajné", name());

            F<TextBox>(f, "txtTabulka").Text = t + "_K";
            Call(f, "btnSaveTable_myClick", null, EventArgs.Empty);
            Assert.Equal(1, new iCDBMS().LoadTable("SELECT * FROM " + t + "_K", false).Rows.Count);
        }
        finally
        {
            new iCDBMS().Execute("DROP TABLE " + t);
            new iCDBMS().Execute("DROP TABLE " + t + "_K");
            f.Close();
        }
    }

    [Fact]
    public void GridInsertAndDeleteKeysRaiseOnInsAndOnDel()
    {
        GridView g = new GridView();
        string seen = "";
        g.OnIns += (s, e) => seen += "I";
        g.OnDel += (s, e) => seen += "D";
        Key(g, Keys.Insert);
        Key(g, Keys.Delete);
        // Insert and Delete must each raise their event once, in that order.
        Assert.Equal("ID", seen);
    }

    [Fact]
    public void NoteEditorStampsTheAuditFieldOnceOnEnteringIt()
    {
        controlPoznamka p = new controlPoznamka();
        Call(p, "richPozn1_Enter", null, EventArgs.Empty);
        Call(p, "richPozn1_Enter", null, EventArgs.Empty);
        string audit = F<RichTextBox>(p, "richPozn1").Text;
        Assert.StartsWith("[", audit);
        // Entering twice stamps once: the text holds exactly one [, since Split yields one more
        // piece than there are separators.
        Assert.Equal(1, audit.Split('[').Length - 1);
        Assert.Equal("", F<RichTextBox>(p, "richPozn4").Text);
    }

    [Fact]
    public void ResizeBarTogglesAndTellsItsHost()
    {
        controlResizeV bar = new controlResizeV();
        bool opened = false;
        // The handler reads IsOpened when the event fires, so true shows that the bar toggled
        // before telling its host.
        bar.OnMyClick += (s, e) => opened = bar.IsOpened;
        Call(bar, "controlResize_Click", bar, EventArgs.Empty);
        Assert.True(opened);
        Assert.Equal("<Zatvoriť", F<Label>(bar, "label1").Text);
    }
}
