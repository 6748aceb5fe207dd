/*
 * Builds a toolbar of five flat buttons in code and forwards clicks on three of them as events.
 * Print and edit are not wired here, so a host must attach to those public button fields. The Show
 * properties toggle each button's visibility.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Office.UI
{
    /// <summary>
    /// Record toolbar: plus, minus, refresh, print and edit buttons; plus, minus and refresh raise
    /// OnPlus, OnMinus and OnRefresh.
    /// </summary>
    public class controlDatabase : UserControl
    {
        public Button btnPlus, btnMinus, btnRefresh, btnPrint, btnEdit;
        public event Plus OnPlus;
        public event Minus OnMinus;
        public event Refresh OnRefresh;

        public controlDatabase()
        {
            btnPlus = Add("+", "btnPlus", 0); btnMinus = Add("-", "btnMinus", 1); btnRefresh = Add("↻", "btnRefresh", 2);
            btnPrint = Add("P", "btnPrint", 3); btnEdit = Add("E", "btnEdit", 4);
            // Each lambda passes the toolbar itself as sender, not the button, and does nothing
            // when no handler is attached.
            btnPlus.Click += (s, e) => { if (OnPlus != null) OnPlus(this, e); };
            btnMinus.Click += (s, e) => { if (OnMinus != null) OnMinus(this, e); };
            btnRefresh.Click += (s, e) => { if (OnRefresh != null) OnRefresh(this, e); };
            Size = new Size(180, 30);
        }

        private Button Add(string text, string name, int i)
        {
            Button b = new Button();
            b.Text = text; b.Name = name; b.FlatStyle = FlatStyle.Flat;
            // Buttons sit 34 pixels apart: 32 wide plus a 2-pixel gap. Index 4 starts at x 138 and
            // ends at 170, inside the 180-wide control.
            b.Bounds = new Rectangle(2 + i * 34, 2, 32, 26);
            Controls.Add(b);
            return b;
        }

        public bool ShowPlus { get { return btnPlus.Visible; } set { btnPlus.Visible = value; } }
        public bool ShowMinus { get { return btnMinus.Visible; } set { btnMinus.Visible = value; } }
        public bool ShowRefresh { get { return btnRefresh.Visible; } set { btnRefresh.Visible = value; } }
        public bool ShowPrint { get { return btnPrint.Visible; } set { btnPrint.Visible = value; } }
        public bool ShowEdit { get { return btnEdit.Visible; } set { btnEdit.Visible = value; } }
        public Color myColor { get { return BackColor; } set { BackColor = value; } }
    }
}
