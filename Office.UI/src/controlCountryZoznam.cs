/*
 * Lists country records from iCC_STATE in a grid and lets the user add, delete and filter rows,
 * and attach a file to a row. On load or refresh, LoadData fetches a DataTable, binds its default
 * view to the grid, passes the table and grid to the search bar and moves to the last row. Each
 * change of the current cell stores that row's ID_STATE in pID. The delete, file-picker and edit
 * handlers all act on that pID. The toolbar plus/minus and the grid insert/delete events share
 * AddRecord and DelRecord, and most handlers swallow exceptions in empty catch blocks.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using MAIN.UI;
using O.STORAGE.CODEBOOK;
using O.STORAGE.CODEBOOK.CC;

namespace Office.UI
{
    public partial class controlCountryZoznam : UserControl
    {
        #region variables

        #region designer

        private controlDatabase controlDatabase1;
        private controlF controlF1;
        private GridView epOgrid1;
        private DataGridViewButtonColumn XSOURCE;
        private DataGridViewImageColumn XFLAG;

        #endregion designer

        /// <summary>
        /// myView is myTable.DefaultView, so a filter applied to it changes what the grid shows
        /// without touching the table that controlF1 also holds.
        /// </summary>
        private DataTable myTable;
        private DataView myView;

        /// <summary>
        /// ID_STATE of the grid's current row, set only in epOgrid1_CurrentCellChanged; it keeps
        /// its old value if no row is current.
        /// </summary>
        private int pID;
        #endregion variables

        #region constructors

        public controlCountryZoznam()
        {
            InitializeComponent();
            // Both names are set before LoadGridSettings so that call sees them instead of the
            // designer's values ("controlBankovky" and null).
            epOgrid1.FormName = "Country";
            epOgrid1.NameForGrid = "Country";
            epOgrid1.LoadGridSettings();
            
        }

        #endregion constructors

        #region methods

        public void LoadData()
        {
            // Skipped in the designer host, where the data source cannot be reached.
            if (!DesignMode)
            {
                try
                {
                    var xs = new iCC_STATE();
                    myTable = xs.LoadTable();
                    myView = myTable.DefaultView;
                    epOgrid1.DataSource = myView;

                    controlF1.myTable = myTable;
                    controlF1.myGrid = epOgrid1;
                    // With an empty table this indexes row -1 and throws, so the catch skips the
                    // rest of this block, including the total count.
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;
                    controlF1.controlPocetZaznamov1.Celkom = myView.Count;
                }
                catch
                {
                }
                // Setting CurrentCell raises CurrentCellChanged, which refreshes pID and the
                // current-row counter for the last row.
                try
                {
                    //  koniec 
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;
                    epOgrid1.CurrentCell = epOgrid1.Rows[epOgrid1.Rows.Count - 1].Cells["XSTATE"];
                }
                catch (Exception)
                {
                }
            }
        }

        private void epOgrid1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            try
            {
                var xd = new CC_STATE();
                xd.ID_STATE = pID;
                xd.FLUSH = true;

                if (epOgrid1.Columns[e.ColumnIndex].Name == "MARK")
                {
                    xd.MARK = Convert.ToString(epOgrid1[e.ColumnIndex, e.RowIndex].Value);
                }
                if (epOgrid1.Columns[e.ColumnIndex].Name == "XSTATE")
                {
                    xd.XSTATE = Convert.ToString(epOgrid1[e.ColumnIndex, e.RowIndex].Value);
                }
                if (epOgrid1.Columns[e.ColumnIndex].Name == "XSOURCE")
                {
                    xd.XSOURCE = Convert.ToString(epOgrid1[e.ColumnIndex, e.RowIndex].Value);
                }
                if (epOgrid1.Columns[e.ColumnIndex].Name == "XSTATE_SK")
                {
                    xd.XSTATE_SK = Convert.ToString(epOgrid1[e.ColumnIndex, e.RowIndex].Value);
                }
            }
            catch
            {
            }
        }

        private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
        {
            try
            {
                // The counter is 1-based: grid row index 0 shows as 1.
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;
                pID = Convert.ToInt32(epOgrid1["ID_STATE", epOgrid1.CurrentRow.Index].Value);
            }
            catch
            {
            }
        }

        private void controlF1_OnFindChanged(object sender, string e)
        {
            try
            {
                // e is a DataView filter expression; an invalid one throws and the view keeps its
                // previous filter.
                myView.RowFilter = e;
                // Celkom then reflects the filtered count, not the table size.
                controlF1.controlPocetZaznamov1.Celkom = myView.Count;
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;
            }
            catch
            {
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
            var sd = new CC_STATE();
            // The new key is one above maxID_STATE, for example 41 gives 42; the full reload then
            // selects this newest last row.
            sd.ID_STATE = sd.maxID_STATE + 1;
            sd.ADD();
            LoadData();
        }

        private void DelRecord()
        {
            // Re-reads pID from the current row before deleting, so the deleted record matches the
            // highlighted row.
            epOgrid1_CurrentCellChanged(null, null);
            if (epOgrid1.CurrentRow == null)
                return;
            DialogResult dlgr = MAIN.UI.MessageBox.Show("Chcete zmazať záznam?", msgboxLORVATRO.dlg.YesNo);
            if (dlgr == DialogResult.Cancel)
                return;

            if (dlgr == DialogResult.No)
            {
                return ;
            }

            CC_STATE rn = new CC_STATE(Convert.ToString(pID));
            if (rn.DELETE())
            {
                // Only the grid row is removed; the data is not reloaded.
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

        private void epOgrid1_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
           
        }

        private void epOgrid1_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
           
        }

        private void epOgrid1_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
        }

        private void controlCountryZoznam_Load(object sender, EventArgs e)
        {
            LoadData();
        }

        #endregion methods

        private void epOgrid1_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            // Index -1 is the row or column header. Clicks there must not open the file dialog.
            if (e.ColumnIndex == -1 || e.RowIndex == -1)
                return;
            try
            {
                
                var sd = new iCC_STATE();
                // Either the SOURCE button column or the FLAG image column opens the file picker
                // for the row in pID.
                if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "XSOURCE" |
                    epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "XFLAG")
                {
                    var od = new OpenFileDialog();    
                    DialogResult x = od.ShowDialog();
                    if (x == DialogResult.OK)
                    {
                        // UpdateFile's return value is what is shown in the FLAG cell below.
                        var val = sd.UpdateFile(od.FileName, pID);

                            sd.ID_STATE = pID;
                            sd.FLUSH = true;
                            sd.XSOURCE = od.FileName;

                        // Rows.Find needs a primary key, so ID_STATE is made the key before the
                        // lookups.
                        myTable.PrimaryKey = new DataColumn[1] {myTable.Columns["ID_STATE"]};
                        myTable.Rows.Find(pID).ItemArray[myTable.Columns["XSOURCE"].Ordinal] = od.FileName;
                        myTable.Rows.Find(pID).ItemArray[myTable.Columns["XFLAG"].Ordinal] = val;
                        // The grid cells are written directly so the new path and flag show at
                        // once without a reload.
                        epOgrid1["XSOURCE", e.RowIndex].Value = od.FileName;
                        epOgrid1["XFLAG", e.RowIndex].Value = val;
                        epOgrid1.RefreshEdit();
                        epOgrid1.Refresh();
                    }


                }
            }
            catch (Exception)
            {
            }

        }

        private void button1_Click(object sender, EventArgs e)
        {
            
                    iCC_STATE iCc_State=new iCC_STATE();
            iCc_State.DownloadFile("C:\\test.GIF", pID);
            
        }

        private void epOgrid1_OnColumnChange(object sender, string e)
        {
            // The search bar's default value follows the string the grid reports on a column
            // change; the designer starts it as "Titul".
            controlF1.DefaultValue = e;
        }

        private void epOgrid1_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
        }
    }
}
