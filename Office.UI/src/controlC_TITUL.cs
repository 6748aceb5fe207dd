/*
 * A user control that lists CC_TITUL records in a grid, with a toolbar (controlDatabase1) for add,
 * delete and refresh and a search bar (controlF1) that filters them. LoadData fetches a fresh
 * table through SELECTDATA, binds its DefaultView to the grid, hands the table and grid to
 * controlF1, selects the last row and restores the saved grid settings. Moving the current cell
 * keeps pID equal to the ID_TITUL of the selected row. Delete and cell edits both build a CC_TITUL
 * from pID, so they act on whatever record pID names at that moment.
 */
namespace Office.UI
{
    using O.STORAGE.CODEBOOK.CC;
    using System;
    using System.ComponentModel;
    using System.Data;
    using System.Drawing;
    using System.Windows.Forms;

    public class controlC_TITUL : UserControl
    {
        /// <summary>
        /// Bound to myView on each load; its hidden ID_TITUL column supplies pID.
        /// </summary>
        private GridView epOgrid1;
        private controlF controlF1;
        private DataGridViewTextBoxColumn ID_TITUL;
        private DataGridViewTextBoxColumn SKR_TITUL;
        private DataGridViewTextBoxColumn POZN1;
        private DataGridViewTextBoxColumn POZN2;
        private DataGridViewTextBoxColumn POZN3;
        private DataGridViewTextBoxColumn POZN4;
        private controlDatabase controlDatabase1;
        private IContainer components = null;
        /// <summary>
        /// Table from the last successful SELECTDATA call, shared with controlF1.
        /// </summary>
        private DataTable myTable;
        /// <summary>
        /// DefaultView of myTable; the grid shows it, and controlF1_OnFindChanged filters and
        /// counts through it.
        /// </summary>
        private DataView myView;
        /// <summary>
        /// ID_TITUL of the current row, set by epOgrid1_CurrentCellChanged and used as the key for
        /// delete and edit; it keeps its last value when no row is current.
        /// </summary>
        private int pID;

        public controlC_TITUL()
        {
            this.InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void AddRecord()
        {
            CC_TITUL c_titul = new CC_TITUL();
            // The new ID is one above the current maximum; if the maximum is 12, the added record
            // gets 13.
            c_titul.ID_TITUL = c_titul.maxID_TITUL + 1;
            c_titul.ADD();
            // Reloading moves the selection to the last row, which is where the new record is
            // expected to appear for editing.
            this.LoadData();
        }

        /// <summary>
        /// First load of data; the toolbar refresh button calls LoadData again later.
        /// </summary>
        private void controlC_TITUL_Load(object sender, EventArgs e)
        {
            this.LoadData();
        }

        /// <summary>
        /// Toolbar minus, plus and refresh map to DelRecord, AddRecord and LoadData; the grid's own
        /// OnDel and OnIns events reach the same two methods.
        /// </summary>
        private void controlDatabase1_OnMinus(object sender, EventArgs e)
        {
            this.DelRecord();
        }

        private void controlDatabase1_OnPlus(object sender, EventArgs e)
        {
            this.AddRecord();
        }

        private void controlDatabase1_OnRefresh(object sender, EventArgs e)
        {
            this.LoadData();
        }

        private void controlF1_OnFindChanged(object sender, string e)
        {
            // The filter string comes straight from controlF, and the total is recounted from the
            // view so it shows only the rows that pass the filter.
            this.myView.RowFilter = e;
            this.controlF1.controlPocetZaznamov1.Celkom = this.myView.Count;
            if (this.epOgrid1.CurrentRow != null)
            {
                // The counter is 1-based, so grid index 0 shows as record 1.
                this.controlF1.controlPocetZaznamov1.Aktualne = this.epOgrid1.CurrentRow.Index + 1;
            }
        }

        private void DelRecord()
        {
            // Refreshes pID and the record counter from the current row, so the delete targets the
            // row under the cursor even if CurrentCellChanged has not fired since the last load.
            this.epOgrid1_CurrentCellChanged(null, null);
            if (this.epOgrid1.CurrentRow == null)
            {
                return;
            }
            DialogResult result = MAIN.UI.MessageBox.Show("Chcete zmazať záznam?", MAIN.UI.msgboxLORVATRO.dlg.OKCancel);
            if (result != DialogResult.Cancel)
            {
                // Cancel and No both leave the record in place; any other result goes on to the
                // delete.
                if (result == DialogResult.No)
                {
                    return;
                }
                // The record is rebuilt from pID's string form, so 13 becomes "13" and the row
                // deleted is the one whose hidden ID was read from the current row.
                if (new CC_TITUL(Convert.ToString(this.pID)).DELETE())
                {
                    // The grid row is removed only when DELETE reports success, so the list and
                    // the stored table stay in step without reloading.
                    this.epOgrid1.Rows.RemoveAt(this.epOgrid1.CurrentRow.Index);
                }
            }
        }

        private void epOgrid1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            // pID was set from the edited row by CurrentCellChanged, so the record loaded here is
            // that row's record.
            CC_TITUL c_titul = new CC_TITUL(this.pID.ToString());
            c_titul.FLUSH = true;
            // Matches on DataPropertyName rather than grid column position, because users may
            // reorder columns.
            string columnName = this.epOgrid1.Columns[e.ColumnIndex].DataPropertyName;
            if (columnName == "SKR_TITUL")
            {
                // Only the title text is written back; edits in the note columns are not stored
                // here.
                c_titul.SKR_TITUL = this.epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
        }

        private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
        {
            try
            {
                this.controlF1.controlPocetZaznamov1.Aktualne = this.epOgrid1.CurrentRow.Index + 1;
                // The empty catch covers a null CurrentRow (empty or rebound grid), leaving pID at
                // its previous value.
                this.pID = Convert.ToInt32(this.epOgrid1["ID_TITUL", this.epOgrid1.CurrentRow.Index].Value);
            }
            catch
            {
            }
        }

        private void epOgrid1_KeyDown(object sender, KeyEventArgs e)
        {
        }

        private void epOgrid1_onDel(object sender, EventArgs e)
        {
            this.DelRecord();
        }

        private void epOgrid1_OnColumnChange(object sender, string e)
        {
            // The column the grid reports becomes controlF1's DefaultValue, which starts as
            // "Titul" in InitializeComponent.
            this.controlF1.DefaultValue = e;
        }

        private void epOgrid1_onIns(object sender, EventArgs e)
        {
            this.AddRecord();
        }

        private void frmColumns_OnVisibleChangedView(object sender, int Column, bool ColumnState)
        {
            // Column is a grid column index from frmColumns; true shows the column, false hides
            // it.
            this.epOgrid1.Columns[Column].Visible = ColumnState;
        }

        /// <summary>
        /// Builds the toolbar, search bar and a grid with six columns, of which ID_TITUL, POZN3 and
        /// POZN4 start hidden. It also wires every handler. controlF1 starts with a null myTable
        /// and myGrid until LoadData fills them.
        /// </summary>
        private void InitializeComponent()
        {
            DataGridViewCellStyle style3 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle = new DataGridViewCellStyle();
            DataGridViewCellStyle style4 = new DataGridViewCellStyle();
            DataGridViewCellStyle style5 = new DataGridViewCellStyle();
            this.controlDatabase1 = new controlDatabase();
            this.controlF1 = new controlF();
            this.epOgrid1 = new GridView();
            this.ID_TITUL = new DataGridViewTextBoxColumn();
            this.SKR_TITUL = new DataGridViewTextBoxColumn();
            this.POZN1 = new DataGridViewTextBoxColumn();
            this.POZN2 = new DataGridViewTextBoxColumn();
            this.POZN3 = new DataGridViewTextBoxColumn();
            this.POZN4 = new DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).BeginInit();
            base.SuspendLayout();
            this.controlDatabase1.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            this.controlDatabase1.Location = new Point(3, 3);
            this.controlDatabase1.Name = "controlDatabase1";
            this.controlDatabase1.ShowEdit = true;
            this.controlDatabase1.ShowMinus = true;
            this.controlDatabase1.ShowPlus = true;
            this.controlDatabase1.ShowPrint = true;
            this.controlDatabase1.ShowRefresh = true;
            this.controlDatabase1.Size = new Size(0xbb, 30);
            this.controlDatabase1.TabIndex = 0x2a;
            this.controlDatabase1.OnRefresh += new Refresh(this.controlDatabase1_OnRefresh);
            this.controlDatabase1.OnMinus += new Minus(this.controlDatabase1_OnMinus);
            this.controlDatabase1.OnPlus += new Plus(this.controlDatabase1_OnPlus);
            this.controlF1.Anchor = AnchorStyles.Left | AnchorStyles.Bottom | AnchorStyles.Right;
            this.controlF1.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            this.controlF1.Condition = null;
            this.controlF1.DefaultValue = "Titul";
            this.controlF1.DisplayMember = null;
            this.controlF1.Location = new Point(3, 0x14d);
            this.controlF1.myGrid = null;
            this.controlF1.myTable = null;
            this.controlF1.Name = "controlF1";
            this.controlF1.ShowButtons = false;
            this.controlF1.ShowCount = true;
            this.controlF1.Size = new Size(510, 30);
            this.controlF1.TabIndex = 0x29;
            this.controlF1.ValueMember = null;
            this.controlF1.OnFindChanged += new FindChanged(this.controlF1_OnFindChanged);
            style3.BackColor = Color.FromArgb(0xe9, 0xe9, 0xe9);
            style3.ForeColor = Color.Black;
            style3.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style3.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            this.epOgrid1.AlternatingRowsDefaultCellStyle = style3;
            this.epOgrid1.AllowUserToAddRows = false;
            this.epOgrid1.AllowUserToDeleteRows = false;
            this.epOgrid1.AllowUserToOrderColumns = true;
            this.epOgrid1.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Bottom | AnchorStyles.Top;
            this.epOgrid1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.epOgrid1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.epOgrid1.BackgroundColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            this.epOgrid1.BorderStyle = BorderStyle.None;
            this.epOgrid1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            dataGridViewCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle.BackColor = Color.FromArgb(0xff, 0xff, 0x80);
            dataGridViewCellStyle.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            dataGridViewCellStyle.ForeColor = SystemColors.WindowText;
            dataGridViewCellStyle.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle.WrapMode = DataGridViewTriState.True;
            this.epOgrid1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle;
            this.epOgrid1.Columns.AddRange(new DataGridViewColumn[] { this.ID_TITUL, this.SKR_TITUL, this.POZN1, this.POZN2, this.POZN3, this.POZN4 });
            style4.Alignment = DataGridViewContentAlignment.MiddleLeft;
            style4.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            style4.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            style4.ForeColor = SystemColors.ControlText;
            style4.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style4.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            style4.WrapMode = DataGridViewTriState.False;
            this.epOgrid1.DefaultCellStyle = style4;
            this.epOgrid1.DeleteColumns = false;
            this.epOgrid1.FormName = "Form1";
            this.epOgrid1.GridRowSumar = "";
            this.epOgrid1.Location = new Point(3, 0x23);
            this.epOgrid1.Name = "epOgrid1";
            this.epOgrid1.NameForGrid = null;
            style5.Alignment = DataGridViewContentAlignment.MiddleLeft;
            style5.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            style5.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            style5.ForeColor = SystemColors.WindowText;
            style5.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style5.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            style5.WrapMode = DataGridViewTriState.True;
            this.epOgrid1.RowHeadersDefaultCellStyle = style5;
            this.epOgrid1.RowHeadersWidth = 10;
            this.epOgrid1.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.epOgrid1.Size = new Size(0x341, 292);
            this.epOgrid1.TabIndex = 40;
            this.epOgrid1.CurrentCellChanged += new EventHandler(this.epOgrid1_CurrentCellChanged);
            this.epOgrid1.CellEndEdit += new DataGridViewCellEventHandler(this.epOgrid1_CellEndEdit);
            this.epOgrid1.OnIns += new OnIns(this.epOgrid1_onIns);
            this.epOgrid1.OnDel += new OnDel(this.epOgrid1_onDel);
            this.epOgrid1.OnColumnChange += new OnColumnChange(this.epOgrid1_OnColumnChange);
            this.epOgrid1.KeyDown += new KeyEventHandler(this.epOgrid1_KeyDown);
            this.ID_TITUL.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
            this.ID_TITUL.DataPropertyName = "ID_TITUL";
            this.ID_TITUL.HeaderText = "ID_TITUL";
            this.ID_TITUL.Name = "ID_TITUL";
            this.ID_TITUL.Visible = false;
            this.ID_TITUL.Width = 80;
            this.SKR_TITUL.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
            this.SKR_TITUL.DataPropertyName = "SKR_TITUL";
            this.SKR_TITUL.HeaderText = "Titul";
            this.SKR_TITUL.Name = "SKR_TITUL";
            this.SKR_TITUL.Width = 0x34;
            this.POZN1.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            this.POZN1.DataPropertyName = "POZN1";
            this.POZN1.HeaderText = "Poznámka 1";
            this.POZN1.Name = "POZN1";
            this.POZN2.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
            this.POZN2.DataPropertyName = "POZN2";
            this.POZN2.HeaderText = "Poznámka 2";
            this.POZN2.Name = "POZN2";
            this.POZN2.Width = 0x5b;
            this.POZN3.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
            this.POZN3.DataPropertyName = "POZN3";
            this.POZN3.HeaderText = "POZN3";
            this.POZN3.Name = "POZN3";
            this.POZN3.Visible = false;
            this.POZN3.Width = 0x44;
            this.POZN4.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
            this.POZN4.DataPropertyName = "POZN4";
            this.POZN4.HeaderText = "POZN4";
            this.POZN4.Name = "POZN4";
            this.POZN4.Visible = false;
            this.POZN4.Width = 0x44;
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            base.Controls.Add(this.epOgrid1);
            base.Controls.Add(this.controlF1);
            base.Controls.Add(this.controlDatabase1);
            this.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            base.Name = "controlC_TITUL";
            base.Size = new Size(0x347, 366);
            base.Load += new EventHandler(this.controlC_TITUL_Load);
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).EndInit();
            base.ResumeLayout(false);
        }

        /// <summary>
        /// Each call replaces myTable and myView with fresh data and rebinds the grid. It then
        /// selects and scrolls to the last row: with 10 rows, index 9 is selected and becomes the
        /// first displayed row.
        /// </summary>
        public void LoadData()
        {
            // Skipped in the designer so no data access runs at design time.
            if (!this.DesignMode)
            {
                try
                {
                    CC_TITUL c_titul = new CC_TITUL();
                    this.myTable = c_titul.SELECTDATA();
                    // The DefaultView is bound, so RowFilter set later filters the grid directly.
                    this.myView = this.myTable.DefaultView;
                    this.epOgrid1.DataSource = this.myView;
                    // controlF1 receives the new table and grid on each successful load, so it
                    // works on the same data the grid shows.
                    this.controlF1.myTable = this.myTable;
                    this.controlF1.myGrid = this.epOgrid1;
                    // Throws on an empty table (index -1); the catch swallows it after binding has
                    // already happened.
                    this.epOgrid1.Rows[this.epOgrid1.Rows.Count - 1].Selected = true;
                    this.epOgrid1.FirstDisplayedScrollingRowIndex = this.epOgrid1.Rows.Count - 1;
                    // Reached only when every step above succeeded; on an empty table the total is
                    // not updated.
                    this.controlF1.controlPocetZaznamov1.Celkom = this.myView.Count;
                }
                catch
                {
                }
                try
                {
                    // Repeats the selection and adds a current cell; on an empty table this shows
                    // the exception message to the user instead.
                    this.epOgrid1.Rows[this.epOgrid1.Rows.Count - 1].Selected = true;
                    this.epOgrid1.FirstDisplayedScrollingRowIndex = this.epOgrid1.Rows.Count - 1;
                    // Setting CurrentCell raises CurrentCellChanged, which updates pID and the
                    // counter for the last row.
                    this.epOgrid1.CurrentCell = this.epOgrid1.Rows[this.epOgrid1.Rows.Count - 1].Cells["SKR_TITUL"];
                }
                catch (Exception exception)
                {
                    MAIN.UI.MessageBox.Show(exception.Message, MAIN.UI.msgboxLORVATRO.dlg.None);
                }
                // Grid settings are keyed by the control's name, so FormName must be set before
                // LoadGridSettings.
                this.epOgrid1.FormName = base.Name;
                this.epOgrid1.LoadGridSettings();
            }
        }

        private void zmenaStĺpcovToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Opens the column chooser modally for this grid; visibility changes come back through
            // frmColumns_OnVisibleChangedView.
            frmColumns columns = new frmColumns(this.epOgrid1, base.Name);
            columns.OnVisibleChangedView += new VisibleChangedView(this.frmColumns_OnVisibleChangedView);
            columns.ShowDialog();
        }
    }
}
