/*
 * A small find window that hosts a controlF filter bar over a table and a grid, both assigned by
 * the caller. Each filter string the bar raises becomes the RowFilter of the grid's DataView.
 */
using System.Data;
using System.Windows.Forms;

namespace Office.UI
{
    /// <summary>Detailed find: a filter bar over the caller's grid and table.</summary>
    public class frmF : MAIN.UI.frmUI
    {
        private controlF controlF1 = new controlF();

        public frmF()
        {
            Text = Caption = "Hľadanie";
            ClientSize = new System.Drawing.Size(640, 60);
            controlF1.SetBounds(5, 25, 630, 30);
            // myGrid must be set and bound to a DataView before the first filter event, or this
            // cast throws.
            controlF1.OnFindChanged += (s, e) => ((DataView)myGrid.DataSource).RowFilter = e;
            Controls.Add(controlF1);
        }

        public DataTable myTable { get { return controlF1.myTable; } set { controlF1.myTable = value; } }
        public GridView myGrid { get { return (GridView)controlF1.myGrid; } set { controlF1.myGrid = value; } }
    }
}
