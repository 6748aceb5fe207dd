using System;
using System.Data;
using System.Reflection;
using System.Windows.Forms;
using Office.UI;
using Xunit;

/// <summary>014 Office.UI: the screens through their real classes.</summary>
[Collection("UI")]
public class OfficeUITests
{
    static OfficeUITests()
    {
        MAIN.VAR.SharedVariables.Culture = new System.Globalization.CultureInfo("sk-SK");
    }

    internal static T F<T>(object o, string name)
    {
        return (T)o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).GetValue(o);
    }

    internal static object Call(object o, string name, params object[] args)
    {
        Type t = o.GetType();
        MethodInfo m = null;
        while (m == null) { m = t.GetMethod(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance); t = t.BaseType; }
        return m.Invoke(o, args);
    }

    internal static void Key(Control c, Keys k) { Call(c, "OnKeyDown", new KeyEventArgs(k)); }

    /// <summary>Answers the next modal window of type T (a message box or dialog) once the message loop idles.</summary>
    internal static void Answer<T>(DialogResult r, Action<T> before = null) where T : Form
    {
        EventHandler h = null;
        h = (s, e) =>
        {
            foreach (Form f in Application.OpenForms)
                if (f is T && f.Visible)
                {
                    Application.Idle -= h;
                    if (before != null) before((T)f);
                    f.DialogResult = r;
                    return;
                }
        };
        Application.Idle += h;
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
        Assert.Equal("ID", seen);
    }

    [Fact]
    public void NoteEditorStampsTheLastNoteOnEnteringTheAuditTab()
    {
        controlPoznamka p = new controlPoznamka();
        Call(p, "richPozn1_Enter", null, EventArgs.Empty);
        Call(p, "richPozn1_Enter", null, EventArgs.Empty);
        string last = F<RichTextBox>(p, "richPozn4").Text;
        Assert.StartsWith("[", last);
        Assert.Single(last.Split('['), s => s.Length > 0);
    }

    [Fact]
    public void ResizeBarTogglesAndTellsItsHost()
    {
        controlResizeV bar = new controlResizeV();
        bool opened = false;
        bar.OnMyClick += (s, e) => opened = bar.IsOpened;
        Call(bar, "controlResize_Click", bar, EventArgs.Empty);
        Assert.True(opened);
        Assert.Equal("<Zatvoriť", F<Label>(bar, "label1").Text);
    }
}
