/*
 * Loads the KS codebook rows from CC_KS into a grid and keeps them editable in place. LoadData
 * fills a DataTable, binds its default view to the grid and hands the table and grid to the find
 * control, whose filter string is applied to that view. CurrentCellChanged stores the current
 * row's ID_KS in pID, and the cell-edit and delete paths build their CC_KS object from that pID,
 * so it must be read before either runs. Add and delete are reachable from the toolbar control and
 * from the grid's own insert and delete events; add and refresh both finish by reloading through
 * LoadData.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using O;
using Office;
using Office.UI;

namespace Office.UI
{
    /// <summary>
    /// The Load event runs LoadData, so the grid settings loaded in the constructor are in place
    /// before any data is bound.
    /// </summary>
    public class controlKS : UserControl
    {
        /// <summary>
        /// Replaced on every LoadData, and the same instance is given to controlF1.
        /// </summary>
        private System.Data.DataTable myTable;
        /// <summary>
        /// The grid's data source and the target of the find filter, so Celkom counts only rows
        /// that pass the filter.
        /// </summary>
        private System.Data.DataView myView;
        /// <summary>
        /// ID_KS of the current grid row; it stays 0 until CurrentCellChanged first succeeds.
        /// </summary>
        int pID;
        private GridView epOgrid1;
        private controlF controlF1;
        private controlDatabase controlDatabase1;
        private System.ComponentModel.IContainer components = null;

        public controlKS()
        {
            InitializeComponent();
            // Runs after InitializeComponent so the grid takes this control's Name ("controlKS")
            // as its settings key; both names must be set before LoadGridSettings reads them.
            epOgrid1.FormName = this.Name;
            epOgrid1.NameForGrid = this.Name;
            epOgrid1.LoadGridSettings();
        }

        /// <summary>
        /// Skipped in design mode so the designer never calls CC_KS.SELECTDATA.
        /// </summary>
        public void LoadData()
        {
            if (!this.DesignMode)
            {
                try
                {
                    O.STORAGE.CODEBOOK.CC.CC_KS _CC_KS = new O.STORAGE.CODEBOOK.CC.CC_KS();

                    myTable = _CC_KS.SELECTDATA();

                    myView = myTable.DefaultView;

                    epOgrid1.DataSource = myView;

                    // The find control gets the same table and grid instances that this control
                    // displays.
                    controlF1.myTable = myTable;

                    controlF1.myGrid = epOgrid1;

                    // The index is Rows.Count - 1, so on an empty table it is -1 and throws. The
                    // bare catch then silently skips every later step of this block, including the
                    // record count.
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;

                    // Scrolls the grid so the selected last row is the first row displayed.
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;

                    // Counts the view rather than the table, so any RowFilter on the view is
                    // reflected.
                    controlF1.controlPocetZaznamov1.Celkom = myView.Count;
              

                   
                }
                catch { }

                // Repeats the last-row selection and also moves the current cell to the NAZ_KS
                // column. Unlike the block above, a failure here is shown to the user.
                try
                {
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;

                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;

                    // Setting CurrentCell raises CurrentCellChanged, which refreshes pID and the
                    // position counter for this row. On an empty table this throws again, and its
                    // message is shown.
                    epOgrid1.CurrentCell = epOgrid1.Rows[epOgrid1.Rows.Count - 1].Cells["NAZ_KS"];

                    

                }
                catch (Exception em)
                {
                  
                    MAIN.UI.MessageBox.Show(em.Message, MAIN.UI.msgboxLORVATRO.dlg.OK);
                }

            }//if (!this.DesignMode)
        }

        /// <summary>
        /// Only the edited cell's value is used, and only when its column is one of the four listed
        /// below.
        /// </summary>
        private void epOgrid1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            // pID is the ID captured by CurrentCellChanged. Only the one column that was edited is
            // assigned; the other fields are left untouched.
            O.STORAGE.CODEBOOK.CC.CC_KS _CC_KS = new O.STORAGE.CODEBOOK.CC.CC_KS(pID.ToString());
            // FLUSH is set before any field is assigned, and no separate save call follows in this
            // handler.
            _CC_KS.FLUSH = true;

            // Columns are matched by DataPropertyName rather than position, so user column
            // reordering does not change which field is set. Edits to any other column, such as
            // ID_KS, are not written.
            if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "NAZ_KS")
            {
                // Value.ToString() throws if the edited cell is empty (null Value), and this
                // handler does not catch it.
                _CC_KS.NAZ_KS = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "KOD_KS")
            {
                _CC_KS.KOD_KS = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "POZN1")
            {
                _CC_KS.POZN1 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "POZN2")
            {
                _CC_KS.POZN2 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            } 
        }

        /// <summary>
        /// DelRecord also calls this handler directly with null arguments; it uses neither
        /// argument.
        /// </summary>
        private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
        {
            try
            {
                // Row indexes are 0-based; the counter shows a 1-based position, so row 0 is
                // displayed as 1.
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;

               // Convert.ToInt32 matches the range of pID. If the read fails, the catch swallows
               // it, so pID keeps the previous row's ID.
               pID = Convert.ToInt32(epOgrid1["ID_KS", epOgrid1.CurrentRow.Index].Value);
            }
            catch { }
        }

        private void controlKS_Load(object sender, EventArgs e)
        {
            LoadData();
        }

        /// <summary>
        /// After filtering, CurrentRow.Index is a position within the filtered rows. If no row
        /// remains, CurrentRow is null and Aktualne keeps its previous value.
        /// </summary>
        private void controlF1_OnFindChanged(object sender, string e)
        {
            // The string from the find control is used directly as a DataView RowFilter
            // expression, so it must follow that expression syntax.
            myView.RowFilter = e;
            controlF1.controlPocetZaznamov1.Celkom = myView.Count;
            if (epOgrid1.CurrentRow != null)
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;
        }

        private void controlDatabase1_OnMinus(object sender, EventArgs e)
        {
            DelRecord();
        }
        private void controlDatabase1_OnPlus(object sender, EventArgs e)
        {
            AddRecord();
        }


        /// <summary>
        /// Only ID_KS is set before ADD. With a stored maximum of 0 the new ID is 1.
        /// </summary>
        private void AddRecord()
        {

                   O.STORAGE.CODEBOOK.CC.CC_KS _CC_KS = new O.STORAGE.CODEBOOK.CC.CC_KS();

                    // The new ID is the stored maximum plus one, for example 41 + 1 = 42. The grid
                    // is then reloaded so the new row appears and is selected as the last row.
                    _CC_KS.ID_KS = _CC_KS.maxID_KS + 1;
                    _CC_KS.ADD();
                    LoadData();
        }

        private void DelRecord()
        {
            // Returns without prompting when no row is current, for example after a filter leaves
            // the grid empty.
            if (epOgrid1.CurrentRow == null) return;
            // Re-reads pID from the current row, so the delete targets the row the user currently
            // sees.
            epOgrid1_CurrentCellChanged(null, null);

            // The prompt asks whether to delete the record.
            DialogResult result = MAIN.UI.MessageBox.Show("Chcete zmazať záznam?", MAIN.UI.msgboxLORVATRO.dlg.YesNoCancel);

            // Cancel and No leave the record; only Yes deletes.
            if (result == DialogResult.Cancel)  {   }
            else if (result == DialogResult.No) {return; }
            else
            {
                // The ID is passed as a string, the same form CellEndEdit uses.
                O.STORAGE.CODEBOOK.CC.CC_KS _CC_KS = new O.STORAGE.CODEBOOK.CC.CC_KS(Convert.ToString(pID));
                // The grid row is removed only when the storage delete reports success.
                if (_CC_KS.DELETE()) epOgrid1.Rows.RemoveAt(epOgrid1.CurrentRow.Index);
            }
        }

        /// <summary>
        /// Also subscribed to the grid's OnRefresh, so both the toolbar and the grid reload through
        /// LoadData.
        /// </summary>
        private void controlDatabase1_OnRefresh(object sender, EventArgs e)
        {
            LoadData();
        }

        private void epOgrid1_KeyDown(object sender, KeyEventArgs e)
        {

            
        }

        /// <summary>
        /// Insert from the grid takes the same path as the toolbar's plus button.
        /// </summary>
        private void epOgrid1_onIns(object sender, EventArgs e)
        {
            AddRecord();
        }
        /// <summary>
        /// Delete from the grid takes the same path as the toolbar's minus button, including the
        /// confirmation prompt.
        /// </summary>
        private void epOgrid1_onDel(object sender, EventArgs e)
        {
            DelRecord();
        }

        private void ToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DialogResult result;
            // The column dialog gets this control's Name, the same key the constructor gives the
            // grid for its settings.
            frmColumns frm = new frmColumns(epOgrid1, this.Name);
            frm.OnVisibleChangedView += new VisibleChangedView(this.frmColumns_OnVisibleChangedView);
            result = frm.ShowDialog();
        }

        /// <summary>
        /// Called by frmColumns while the modal dialog is open, so visibility changes appear on the
        /// grid immediately.
        /// </summary>
        void frmColumns_OnVisibleChangedView(object sender, int Column, bool ColumnState)
        {
            // Column is an index into the grid's Columns collection.
            epOgrid1.Columns[Column].Visible = ColumnState;
        }

        private void epOgrid1_NewRowNeeded(object sender, DataGridViewRowEventArgs e)
        {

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

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// NameForGrid is left null here, and the constructor then sets it together with FormName
        /// before loading grid settings.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            DataGridViewCellStyle alternatingRowsStyle = new DataGridViewCellStyle();
            DataGridViewCellStyle columnHeadersStyle = new DataGridViewCellStyle();
            DataGridViewCellStyle cellStyle = new DataGridViewCellStyle();
            DataGridViewCellStyle rowHeadersStyle = new DataGridViewCellStyle();
            this.controlDatabase1 = new controlDatabase();
            this.controlF1 = new controlF();
            this.epOgrid1 = new GridView();
            ((ISupportInitialize)(this.epOgrid1)).BeginInit();
            this.SuspendLayout();
            // 
            // controlDatabase1
            // 
            this.controlDatabase1.BackColor = Color.FromArgb(215, 215, 215);
            this.controlDatabase1.Location = new Point(3, 4);
            this.controlDatabase1.Name = "controlDatabase1";
            this.controlDatabase1.ShowEdit = true;
            this.controlDatabase1.ShowMinus = true;
            this.controlDatabase1.ShowPlus = true;
            this.controlDatabase1.ShowPrint = true;
            this.controlDatabase1.ShowRefresh = true;
            this.controlDatabase1.Size = new Size(196, 30);
            this.controlDatabase1.TabIndex = 42;
            this.controlDatabase1.OnRefresh += new Refresh(this.controlDatabase1_OnRefresh);
            this.controlDatabase1.OnMinus += new Minus(this.controlDatabase1_OnMinus);
            this.controlDatabase1.OnPlus += new Plus(this.controlDatabase1_OnPlus);
            // 
            // controlF1
            // 
            this.controlF1.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.controlF1.BackColor = Color.FromArgb(215, 215, 215);
            this.controlF1.Condition = null;
            this.controlF1.DefaultValue = "Titul";
            this.controlF1.DisplayMember = null;
            this.controlF1.Location = new Point(0, 322);
            this.controlF1.myGrid = null;
            this.controlF1.myTable = null;
            this.controlF1.Name = "controlF1";
            this.controlF1.ShowButtons = false;
            this.controlF1.ShowCount = true;
            this.controlF1.Size = new Size(823, 30);
            this.controlF1.TabIndex = 41;
            this.controlF1.ValueMember = null;
            this.controlF1.OnFindChanged += new FindChanged(this.controlF1_OnFindChanged);
            // 
            // epOgrid1
            // 
            this.epOgrid1.AllowUserToAddRows = false;
            this.epOgrid1.AllowUserToDeleteRows = false;
            this.epOgrid1.AllowUserToOrderColumns = true;
            alternatingRowsStyle.BackColor = Color.FromArgb(233, 233, 233);
            alternatingRowsStyle.ForeColor = Color.Black;
            alternatingRowsStyle.SelectionBackColor = Color.FromArgb(198, 198, 255);
            alternatingRowsStyle.SelectionForeColor = Color.FromArgb(0, 10, 255);
            this.epOgrid1.AlternatingRowsDefaultCellStyle = alternatingRowsStyle;
            this.epOgrid1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.epOgrid1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.epOgrid1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.epOgrid1.BackgroundColor = Color.FromArgb(215, 215, 215);
            this.epOgrid1.BorderStyle = BorderStyle.None;
            this.epOgrid1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            columnHeadersStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            columnHeadersStyle.BackColor = Color.FromArgb(255, 255, 128);
            columnHeadersStyle.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            columnHeadersStyle.ForeColor = SystemColors.WindowText;
            columnHeadersStyle.SelectionBackColor = SystemColors.Highlight;
            columnHeadersStyle.SelectionForeColor = SystemColors.HighlightText;
            columnHeadersStyle.WrapMode = DataGridViewTriState.True;
            this.epOgrid1.ColumnHeadersDefaultCellStyle = columnHeadersStyle;
            cellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            cellStyle.BackColor = Color.FromArgb(215, 215, 215);
            cellStyle.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            cellStyle.ForeColor = SystemColors.ControlText;
            cellStyle.SelectionBackColor = Color.FromArgb(198, 198, 255);
            cellStyle.SelectionForeColor = Color.FromArgb(0, 10, 255);
            cellStyle.WrapMode = DataGridViewTriState.False;
            this.epOgrid1.DefaultCellStyle = cellStyle;
            this.epOgrid1.DeleteColumns = false;
            this.epOgrid1.FormName = "controlKS";
            this.epOgrid1.GridRowSumar = "";
            this.epOgrid1.Location = new Point(6, 36);
            this.epOgrid1.Name = "epOgrid1";
            this.epOgrid1.NameForGrid = null;
            rowHeadersStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            rowHeadersStyle.BackColor = Color.FromArgb(215, 215, 215);
            rowHeadersStyle.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            rowHeadersStyle.ForeColor = SystemColors.WindowText;
            rowHeadersStyle.SelectionBackColor = Color.FromArgb(198, 198, 255);
            rowHeadersStyle.SelectionForeColor = Color.FromArgb(0, 10, 255);
            rowHeadersStyle.WrapMode = DataGridViewTriState.True;
            this.epOgrid1.RowHeadersDefaultCellStyle = rowHeadersStyle;
            this.epOgrid1.RowHeadersWidth = 10;
            this.epOgrid1.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.epOgrid1.Size = new Size(820, 277);
            this.epOgrid1.TabIndex = 40;
            this.epOgrid1.CellBeginEdit += new DataGridViewCellCancelEventHandler(this.epOgrid1_CellBeginEdit);
            this.epOgrid1.KeyDown += new KeyEventHandler(this.epOgrid1_KeyDown);
            this.epOgrid1.OnRefresh += new Refresh(this.controlDatabase1_OnRefresh);
            this.epOgrid1.OnIns += new OnIns(this.epOgrid1_onIns);
            this.epOgrid1.PreviewKeyDown += new PreviewKeyDownEventHandler(this.epOgrid1_PreviewKeyDown);
            this.epOgrid1.CellEndEdit += new DataGridViewCellEventHandler(this.epOgrid1_CellEndEdit);
            this.epOgrid1.CellValueChanged += new DataGridViewCellEventHandler(this.epOgrid1_CellValueChanged);
            this.epOgrid1.OnDel += new OnDel(this.epOgrid1_onDel);
            this.epOgrid1.CurrentCellChanged += new EventHandler(this.epOgrid1_CurrentCellChanged);
            this.epOgrid1.NewRowNeeded += new DataGridViewRowEventHandler(this.epOgrid1_NewRowNeeded);
            // 
            // controlKS
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = Color.FromArgb(215, 215, 215);
            this.Controls.Add(this.controlDatabase1);
            this.Controls.Add(this.controlF1);
            this.Controls.Add(this.epOgrid1);
            this.Name = "controlKS";
            this.Size = new Size(826, 355);
            this.Load += new EventHandler(this.controlKS_Load);
            ((ISupportInitialize)(this.epOgrid1)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
