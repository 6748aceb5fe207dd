/*
 * Drives CM.UI's collection screens against one Jet connection that a static Lazy opens per test
 * run, in a new temporary folder holding a copy of DATA\OA.sql, so rows from earlier tests stay in
 * it. Each test instance switches the shared settings (culture, Offline mode, DesignMode off,
 * local connection), and Dispose restores all but the culture. Helpers reach private fields and
 * handlers by reflection, answer windows from Application.Idle, and add category and item rows
 * with the next free id.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using CM.UI;
using RENRERA.STORAGE.CZB;
using Xunit;

[CollectionDefinition("Collection UI", DisableParallelization = true)]
public class CollectionUICollection { }

/// <summary>
/// 011 CM.UI: the collection screens through the 015 storage classes, on a data file of their own made from the
/// program's schema script DATA\OA.sql. Each test adds its own rows.
/// </summary>
[Collection("Collection UI")]
public class CollectionUITests : IDisposable
{
    /// <summary>
    /// Never closed or emptied; the connection names OA.mdb beside the copied script, in a folder
    /// unique to this run.
    /// </summary>
    static readonly Lazy<OleDbConnection> data = new Lazy<OleDbConnection>(() =>
    {
        string dir = Path.Combine(Path.GetTempPath(), "zbui" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        File.Copy(Path.Combine(Path.GetDirectoryName(new Uri(typeof(CollectionUITests).Assembly.CodeBase).LocalPath), "DATA", "OA.sql"), Path.Combine(dir, "OA.sql"));
        var c = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Path.Combine(dir, "OA.mdb"));
        c.Open();
        return c;
    });
    readonly O.VAR.eMode mode = O.VAR.SharedVariables.Mode;
    readonly bool design = O.VAR.SharedVariables.DesignMode;
    readonly OleDbConnection local;

    public CollectionUITests()
    {
        MAIN.VAR.SharedVariables.Culture = new System.Globalization.CultureInfo("sk-SK");
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline;
        O.VAR.SharedVariables.DesignMode = false;
        // The previous connection is kept for Dispose; the shared one is never handed back.
        local = O.VAR.Connect.ConnectionLocal;
        O.VAR.Connect.ConnectionLocal = data.Value;
    }

    public void Dispose()
    {
        O.VAR.Connect.ConnectionLocal = local;
        O.VAR.SharedVariables.Mode = mode;
        O.VAR.SharedVariables.DesignMode = design;
    }

    static T F<T>(object o, string name)
    {
        // Only non-public fields declared on o's runtime type are found; an unknown name makes
        // GetValue throw NullReferenceException.
        return (T)o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(o);
    }

    static void Call(object o, string name)
    {
        o.GetType().GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(o, new object[] { null, EventArgs.Empty });
    }

    /// <summary>Runs act on the next visible window of type T once the message loop idles, then closes it.</summary>
    static void Answer<T>(Action<T> act) where T : Form
    {
        EventHandler h = null;
        h = (s, e) =>
        {
            // The handler detaches itself before act, so it answers one window only. It must be
            // registered before the call that opens that window modally, since Idle is raised from
            // the window's own loop. If no such window shows, it stays attached.
            foreach (Form f in Application.OpenForms)
                if (f is T && f.Visible) { Application.Idle -= h; act((T)f); f.Close(); return; }
        };
        Application.Idle += h;
    }

    static int AddMenu(string caption, int root)
    {
        var m = new CZB_LIBARY_MENU();
        // Maximum id plus one, so rows left by earlier tests in the shared file do not clash.
        m.ID_MENU = m.maxID_MENU + 1;
        m.TREE_CAPTION = caption;
        m.ID_MENU_ROOT = root;
        Assert.True(m.ADD());
        return Convert.ToInt32(m.ID_MENU);
    }

    static int AddMoney(string nominal, int idMenu)
    {
        var m = new CZB_LIBARY_MONEY();
        m.ID_MONEY = m.maxID_MONEY + 1;
        m.NOMINAL = nominal;
        m.COUNTRY = "Slovensko";
        m.COUNT_MONEY = 1;
        m.NOTE1 = "zo zbierky";
        Assert.True(m.ADD());
        // The link row in CZB_LIBARY_MENU_MONEY is what places the item under the category.
        var link = new CZB_LIBARY_MENU_MONEY();
        link.ID_MENU_MONEY = link.maxID_MENU_MONEY + 1;
        link.ID_MONEY = Convert.ToInt32(m.ID_MONEY);
        link.ID_MENU = idMenu;
        Assert.True(link.ADD());
        return Convert.ToInt32(m.ID_MONEY);
    }

    static CZB_LIBARY_MONEY Read(int id)
    {
        var m = new CZB_LIBARY_MONEY(id.ToString());
        m.FILL();
        return m;
    }

    [Fact]
    public void ListShowsTheCategorysItemsAndPickerReturnsTheChosenOne()
    {
        int menu = AddMenu("Bankovky", 0);
        int a = AddMoney("100 Sk", menu), b = AddMoney("500 Sk", menu);
        // The third item sits under another category, so a count of 3 would show that the list
        // ignores the category.
        AddMoney("1 Kčs", AddMenu("Iné", 0));
        var list = new controlZbierkaZoznam();
        list.LoadData(menu, false);
        Assert.Equal(2, list.TableMoney.Rows.Count);

        var picker = new frmZbierkaZoznam();
        picker.Show();
        Application.DoEvents();
        picker.IdMoney = b;
        // The id is set after one DoEvents pass has run the picker's load handlers, and then OK is
        // clicked through its handler.
        Call(picker, "btnOK_myClick");
        Assert.Equal(DialogResult.OK, picker.DialogResult);
        Assert.Equal(b, picker.IdMoney);
    }

    [Fact]
    public void DetailShowsFieldsAndPicturesAndSaveWritesTheRow()
    {
        int id = AddMoney("20 Sk", AddMenu("Mince", 0));
        Image front = new Bitmap(4, 4), back = new Bitmap(5, 5);
        var f = new frmZbierka2(id, front, back);
        f.Show();
        Application.DoEvents();
        var zb = F<controlZbierka>(f, "controlZbierka1");
        Assert.Equal("20 Sk", F<TextBox>(zb, "lblNominalValue").Text);
        Assert.Equal("Slovensko", F<TextBox>(zb, "lblCountry").Text);
        // front and back are distinct bitmaps, so Assert.Same proves that pictureBox2 holds the
        // back picture itself.
        Assert.Same(back, F<PictureBox>(zb, "pictureBox2").Image);
        Assert.Equal("Uložené", F<Label>(zb, "lblInfo").Text);

        F<TextBox>(zb, "lblPocetKusov").Text = "3";
        F<TextBox>(zb, "txtPoznamka").Text = "výmena";
        Call(zb, "btnSave_Click");
        f.Close();
        // Read builds a fresh object from storage each time, so these checks prove the save wrote
        // the row.
        Assert.Equal(3, Read(id).COUNT_MONEY);
        Assert.Equal("výmena", Read(id).NOTE1);

        var d = new frmZbierkaDetail(id, null, null);
        d.Show();
        Application.DoEvents();
        Assert.Equal("3", F<TextBox>(F<controlZbierka>(d, "controlZbierka1"), "lblPocetKusov").Text);
        d.Close();
    }

    /// <summary>A count that is no number stops the save with a message; the row keeps its values.</summary>
    [Fact]
    public void SaveWithCountThatIsNoNumberWritesNothing()
    {
        int id = AddMoney("50 Sk", AddMenu("Mince", 0));
        var zb = new controlZbierka(id);
        zb.LoadData(null, null);
        F<TextBox>(zb, "lblPocetKusov").Text = "tri";
        F<TextBox>(zb, "txtPoznamka").Text = "nové";
        string shown = null;
        // Registered before the save, so the message box that btnSave_Click opens is recorded and
        // closed and the call returns; shown stays null if none appears.
        Answer<MAIN.UI.msgboxLORVATRO>(m => shown = m.Text);
        Call(zb, "btnSave_Click");
        Assert.NotNull(shown);
        // The note AddMoney stored is unchanged, so nothing was written.
        Assert.Equal("zo zbierky", Read(id).NOTE1);
    }

    [Fact]
    public void ClickOnPictureOpensItInThePictureWindow()
    {
        // Id 1 is not added here and no data is loaded; only the picture click is exercised.
        var zb = new controlZbierka(1);
        Image front = new Bitmap(6, 3);
        zb.Image1 = front;
        Image seen = null;
        Answer<frmZbierkaPicture>(p => seen = p.ImageImage);
        Call(zb, "pictureBox1_Click");
        Assert.Same(front, seen);
    }

    [Fact]
    public void CategoryAddWritesTheCategoryUnderItsParent()
    {
        int parent = AddMenu("Mince", 0);
        var f = new frmCategoryAdd("Mince", parent.ToString());
        f.Show();
        f.txtNazov.Caption = "Euro";
        Call(f, "btnOK_myClick");
        Assert.Equal(DialogResult.OK, f.DialogResult);
        // CurrentId names the row that OK wrote; it is read back to check the caption and the
        // parent.
        var m = new CZB_LIBARY_MENU(f.CurrentId.ToString());
        m.FILL();
        Assert.Equal("Euro", m.TREE_CAPTION);
        Assert.Equal(parent, m.ID_MENU_ROOT);
    }

    [Fact]
    public void TableHoldsOneDetailPerItemUntilCleared()
    {
        int menu = AddMenu("Bankovky", 0);
        var table = new controlZbierkaTable();
        var layout = F<TableLayoutPanel>(table, "tableLayoutZbierka");
        foreach (int id in new[] { AddMoney("10 Sk", menu), AddMoney("20 Sk", menu) })
        {
            var zb = new controlZbierka(id);
            zb.LoadData(null, null);
            table.AddZbierka(zb);
        }
        Assert.Equal(2, layout.Controls.Count);
        Assert.Equal("20 Sk", F<TextBox>(layout.GetControlFromPosition(0, 3), "lblNominalValue").Text);
        // All details must go, not just the last: the count falls from 2 to 0.
        table.DeleteZbierka();
        Assert.Equal(0, layout.Controls.Count);
    }
}
