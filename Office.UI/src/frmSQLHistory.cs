/*
 * Shows the stored SQL history in a read-only grid bound to the history table's default view,
 * which is loaded once when the form is built. OK and a double-clicked cell both call Choose,
 * which copies the current row into TYP and SQL and closes with OK. Unless a row is chosen, both
 * fields keep their empty defaults.
 */
using System;
using System.Data;
using System.Windows.Forms;

namespace Office.UI
{
    /// <summary>
    /// Lists the SQL history (META_OBJECT_SQL_HISTORY); OK or a double click returns the chosen
    /// statement in SQL and its kind ("S" select, "E" execute) in TYP.
    /// </summary>
    public class frmSQLHistory : MAIN.UI.frmUI
    {
        public GridView epOgrid1 = new GridView();
        private Button btnOK = new Button();
        public string TYP = "";
        public string SQL = "";

        public frmSQLHistory()
        {
            Text = Caption = "SQL história";
            ClientSize = new System.Drawing.Size(600, 400);
            epOgrid1.Name = "epOgrid1";
            epOgrid1.SetBounds(5, 25, 590, 340);
            epOgrid1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            epOgrid1.ReadOnly = true;
            epOgrid1.DataSource = new O.STORAGE.CORE.CCORE.CMETA_OBJECT_SQL_HISTORY().SELECTDATA().DefaultView;
            epOgrid1.CellDoubleClick += (s, e) => Choose();
            btnOK.SetBounds(525, 370, 70, 25); btnOK.Text = "OK";
            btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnOK.Click += (s, e) => Choose();
            Controls.Add(epOgrid1); Controls.Add(btnOK);
        }

        private void Choose()
        {
            // With no current row, as in an empty history, Choose does nothing and the form stays
            // open.
            if (epOgrid1.CurrentRow == null) return;
            DataRowView r = (DataRowView)epOgrid1.CurrentRow.DataBoundItem;
            // Convert.ToString turns a DBNull cell into an empty string, so TYP and SQL are never
            // null.
            TYP = Convert.ToString(r["POZN1"]);
            SQL = Convert.ToString(r["XSQL"]);
            DialogResult = DialogResult.OK;
            Close();
        }
    }
}
