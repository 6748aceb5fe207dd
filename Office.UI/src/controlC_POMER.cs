/*
 * Shows CC_POMER records in an editable grid, with a search bar (controlF1) and add, delete and
 * refresh buttons (controlDatabase1). LoadData reads a table through CC_POMER.SELECTDATA, binds
 * its DefaultView to the grid, gives the table and grid to controlF1, and selects the last row.
 * Each change of current cell caches that row's ID_POMER in pID, and both cell edits and deletes
 * build their CC_POMER from that cached id. Adding and refreshing reload the whole table, while a
 * successful delete only removes the grid row.
 */
using System;
using System.Windows.Forms;
using O.STORAGE.CORE;
using System.Data;
using O.PRINT;
using O.SS;
using O.STORAGE.CODEBOOK;
using O.STORAGE.CODEBOOK.CC;
using MAIN.UI;



namespace Office.UI
{
    public partial class controlC_POMER : UserControl
    {
        public controlC_POMER()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The grid is bound to myView, the table's DefaultView, so a RowFilter set on it changes
        /// the visible rows and myView.Count gives the filtered count.
        /// </summary>
        DataTable myTable;
        DataView myView;
        /// <summary>
        /// Holds the ID_POMER of the current row; it keeps its previous value whenever reading the
        /// current row fails.
        /// </summary>
        int pID;

        public void LoadData()
        {
            // Skips the data query while the control is hosted in the designer.
            if (!DesignMode)
            {
         
                   

                // Any failure here, including selecting row -1 when the table is empty, is
                // swallowed without a message.
                try
                {
                    CC_POMER t = new CC_POMER();
                    myTable = t.SELECTDATA();
                    myView = myTable.DefaultView;
                    epOgrid1.DataSource = myView;
                    controlF1.myTable = myTable;
                    controlF1.myGrid = epOgrid1;
                    // AllowUserToAddRows is false, so there is no blank new row and Rows.Count - 1
                    // is the last data row: five rows select index 4.
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;
                    controlF1.controlPocetZaznamov1.Celkom = myView.Count;
                }
                catch
                {

                }

                // Repeats the selection and moves the current cell to NAZOV, which raises
                // CurrentCellChanged and so refreshes pID; if the grid is empty, the exception
                // message is shown instead.
                try
                {
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;
                    epOgrid1.CurrentCell = epOgrid1.Rows[epOgrid1.Rows.Count - 1].Cells["NAZOV"];
                }
                catch (Exception e)
                {
                    MAIN.UI.MessageBox.Show(e.Message, msgboxLORVATRO.dlg.OK);
                }



                // Grid settings are loaded only after the columns are bound, under this control's
                // name.
                epOgrid1.FormName = this.Name;
                epOgrid1.LoadGridSettings();
            }
            
        }

        private void epOgrid1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            // The edited column's DataPropertyName picks which of NAZOV, POZN1 or POZN2 receives
            // the cell text; edits to any other column set no property.
            CC_POMER item = new CC_POMER(Convert.ToString(pID));
            item.FLUSH = true;
            if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "NAZOV")
            {
                item.NAZOV = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "POZN1")
            {
                item.POZN1 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "POZN2")
            {
                item.POZN2 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }

        }

        private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
        {
            try
            {
                // The counter is 1-based, so row index 0 shows as 1.
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index+1;
                // A value that cannot be converted throws, and the empty catch then keeps the previous
                // pID.
                pID = Convert.ToInt32(epOgrid1["ID_POMER", epOgrid1.CurrentRow.Index].Value);

            
            }
            catch
            {
            }
        }

        private void controlC_POMER_Load(object sender, EventArgs e)
        {
            LoadData();
        }

        private void controlF1_OnFindChanged(object sender, string e)
        {
            // The search text is used unchanged as a DataView filter expression, and the total
            // then shows only the rows that match it.
            myView.RowFilter = e;
            controlF1.controlPocetZaznamov1.Celkom = myView.Count;
            if (epOgrid1.CurrentRow != null)
            {
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;
            }
        }

        private void controlDatabase1_OnMinus(object sender, EventArgs e)
        {
            DelRecord();
        }

        private void controlDatabase1_OnPlus(object sender, EventArgs e)
        {
            AddRecord();
        }

        private void AddRecord()
        {

            CC_POMER item = new CC_POMER();
                // The new id is one above the current maximum, so a maximum of 7 gives 8; LoadData
                // then rebinds the grid and selects its last row.
                item.ID_POMER = item.maxID_POMER + 1;
                item.ADD();

                LoadData();
           
        }


        private void DelRecord()
        {
            // Reads pID again from the current row, so the delete acts on the row the user sees.
            epOgrid1_CurrentCellChanged(null, null);
            if (epOgrid1.CurrentRow == null)
            {
                return;
            }
            // Cancel and No both abort; any other result goes on to delete.
            System.Windows.Forms.DialogResult dlg = MAIN.UI.MessageBox.Show("Chcete zmazať záznam?", msgboxLORVATRO.dlg.OKCancelDelete);
            if (dlg == DialogResult.Cancel)
            {
                return;
            }
            if (dlg == DialogResult.No)
            {
                return;
            }

            CC_POMER item = new CC_POMER(Convert.ToString(pID));
            if (item.DELETE())
            {
                // On success only the grid row is removed and the table is not reloaded.
                epOgrid1.Rows.RemoveAt(epOgrid1.CurrentRow.Index);
            }

        }

        private void controlDatabase1_OnRefresh(object sender, EventArgs e)
        {
            LoadData();
        }

       
        private void epOgrid1_KeyDown(object sender, KeyEventArgs e)
        {
            
        }

        private void epOgrid1_onIns(object sender, EventArgs e)
        {
            AddRecord();
        }

        private void epOgrid1_onDel(object sender, EventArgs e)
        {
            DelRecord();
        }

        private void zmenaStlcpvToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DialogResult dlg;
            // The dialog reports each column whose visibility it changes through the callback
            // below, by column index.
            frmColumns form1 = new frmColumns(epOgrid1, this.Name);
            form1.OnVisibleChangedView += new VisibleChangedView(frmColumns_OnVisibleChangedView);
            dlg = form1.ShowDialog();
        }

        private void frmColumns_OnVisibleChangedView(object sender, int Column, bool ColumnState)
        {
            epOgrid1.Columns[Column].Visible = ColumnState;
        }

        private void epOgrid1_OnColumnChange(object sender, string e)
        {
            // The column name reported by the grid becomes the search bar's default value.
            controlF1.DefaultValue = e;
        }
    }
}
