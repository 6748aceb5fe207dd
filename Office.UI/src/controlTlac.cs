/*
 * Loads the print templates of ObjectName into a grid and keeps the current row's ID, file and
 * type, which subscribers receive through OnReportChanged. LoadData gets its table from
 * iCMETA_OBJECT_PRINT, so ObjectName must be set first. LoadData then moves the current cell to
 * the last row, which raises CurrentCellChanged. That handler copies the row into the fields and
 * raises the event. Edits in the two note columns are written back through a CMETA_OBJECT_PRINT
 * record opened with the stored ID. A frmColumns dialog can show or hide grid columns.
 */
namespace Office.UI
{
    using O.STORAGE.CORE;
    using O.STORAGE.CORE.CCORE;
    using System;
    using System.ComponentModel;
    using System.Data;
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// Grid of the print templates for ObjectName; tracks the selected row's ID, file and type and
    /// reports them through OnReportChanged.
    /// </summary>
    public class controlTlac : UserControl
    {
        /// <summary>
        /// Holds the table from the last load that worked, and its default view, which is what the
        /// grid is bound to.
        /// </summary>
        private DataTable myTable;
        private DataView myView;
        /// <summary>
        /// pID, pFile and pType hold the ID_META, METAFILE and METATYPE values of the current row,
        /// copied there by epOgrid1_CurrentCellChanged.
        /// </summary>
        private int pID;
        private string pFile;
        private string pObjectName;
        private string pType;
        private GridView epOgrid1;
        private IContainer components = null;

        /// <summary>
        /// Raised with the sender, ID, file and type each time the current row's values are read;
        /// it is called without a null check.
        /// </summary>
        public event ReportChanged OnReportChanged;

        public controlTlac()
        {
            this.InitializeComponent();
            // These names replace the designer values, so saved grid settings load under
            // "controlTlacNew".
            this.epOgrid1.FormName = "controlTlacNew";
            this.epOgrid1.NameForGrid = "controlTlacNew";
            this.epOgrid1.LoadGridSettings();
        }

        public string ObjectName
        {
            get
            {
                return this.pObjectName;
            }
            set
            {
                this.pObjectName = value;
            }
        }

        /// <summary>
        /// Does nothing in design mode; load failures leave the previous data source bound.
        /// </summary>
        public void LoadData()
        {
            if (!base.DesignMode)
            {
                try
                {
                    iCMETA_OBJECT_PRINT iprint = new iCMETA_OBJECT_PRINT();
                    this.myTable = iprint.LoadData(this.pObjectName);
                    // Binding the DefaultView rather than the table means any sort or filter set
                    // on myView shows in the grid.
                    this.myView = this.myTable.DefaultView;
                    this.epOgrid1.DataSource = this.myView;
                }
                catch
                {
                }
                try
                {
                    // Selects and scrolls to the last row; on an empty grid the index is -1 and
                    // the exception is swallowed.
                    this.epOgrid1.Rows[this.epOgrid1.Rows.Count - 1].Selected = true;
                    this.epOgrid1.FirstDisplayedScrollingRowIndex = this.epOgrid1.Rows.Count - 1;
                    // When this moves the current cell, CurrentCellChanged fires, so after each
                    // load subscribers get the last row's ID, file and type.
                    this.epOgrid1.CurrentCell = this.epOgrid1.Rows[this.epOgrid1.Rows.Count - 1].Cells["METANAME"];
                }
                catch (Exception)
                {
                }
            }
        }

        /// <summary>
        /// Setting ID neither moves the grid selection nor raises OnReportChanged, yet the next
        /// CellEndEdit writes to the record with this ID.
        /// </summary>
        public int ID
        {
            get
            {
                return this.pID;
            }
            set
            {
                this.pID = value;
            }
        }

        private void epOgrid1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            // Writes to the record of pID, the row last reported by CurrentCellChanged, not
            // necessarily the row being edited.
            CMETA_OBJECT_PRINT cmeta_object_print = new CMETA_OBJECT_PRINT(this.pID.ToString());
            cmeta_object_print.FLUSH = true;
            // Only METANOTE1 and METANOTE2 edits are written; other columns are ignored.
            if (this.epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE1")
            {
                // A null cell value throws here.
                cmeta_object_print.METANOTE1 = this.epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (this.epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE2")
            {
                cmeta_object_print.METANOTE2 = this.epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
        }

        private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
        {
            try
            {
                // Row values are read by column name; a missing column, no current row or no
                // subscriber to OnReportChanged is swallowed, so pID may be updated while pFile
                // and pType keep old values.
                this.pID = Convert.ToInt32(this.epOgrid1["ID_META", this.epOgrid1.CurrentRow.Index].Value);
                this.pFile = Convert.ToString(this.epOgrid1["METAFILE", this.epOgrid1.CurrentRow.Index].Value);
                this.pType = Convert.ToString(this.epOgrid1["METATYPE", this.epOgrid1.CurrentRow.Index].Value);
                this.OnReportChanged(sender, this.pID, this.pFile, this.pType);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Like ID, setting File leaves the grid and the event untouched; the next row change
        /// overwrites it.
        /// </summary>
        public string File
        {
            get
            {
                return this.pFile;
            }
            set
            {
                this.pFile = value;
            }
        }

        private void controlTlac_Load(object sender, EventArgs e)
        {
        }

        private void controlDatabase1_OnRefresh(object sender, EventArgs e)
        {
            // Reloads with the current ObjectName, replacing the bound view if the load succeeds.
            this.LoadData();
        }

        private void epOgrid1_KeyDown(object sender, KeyEventArgs e)
        {
        }

        private void epOgrid1_onIns(object sender, EventArgs e)
        {
        }

        private void epOgrid1_onDel(object sender, EventArgs e)
        {
        }

        private void controlF1_Load(object sender, EventArgs e)
        {
        }

        private void controlDatabase1_OnMinus(object sender, EventArgs e)
        {
        }

        private void controlDatabase1_OnPlus(object sender, EventArgs e)
        {
        }

        private void zmenaStĺpcovToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The dialog gets the grid and this control's Name; the handler is attached before
            // ShowDialog so that changes made in the modal dialog reach the grid.
            frmColumns colums = new frmColumns(this.epOgrid1, this.Name);
            colums.OnVisibleChangedView += new VisibleChangedView(this.frmColumns_OnVisibleChangedView);
            colums.ShowDialog();
        }

        private void frmColumns_OnVisibleChangedView(object sender, int Column, bool ColumnState)
        {
            // Column is an index into the grid's Columns collection.
            this.epOgrid1.Columns[Column].Visible = ColumnState;
        }

        private void epOgrid1_OnColumnChange(object sender, string e)
        {
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds a read-only, full-row-select grid without user add or delete and wires its
        /// events. The FormName and NameForGrid set here are replaced in the constructor before the
        /// settings load.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            DataGridViewCellStyle style = new DataGridViewCellStyle();
            DataGridViewCellStyle style2 = new DataGridViewCellStyle();
            DataGridViewCellStyle style3 = new DataGridViewCellStyle();
            DataGridViewCellStyle style4 = new DataGridViewCellStyle();
            this.epOgrid1 = new GridView();
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).BeginInit();
            base.SuspendLayout();
            this.epOgrid1.AllowUserToAddRows = false;
            this.epOgrid1.AllowUserToDeleteRows = false;
            this.epOgrid1.AllowUserToOrderColumns = true;
            style.BackColor = Color.FromArgb(0xe9, 0xe9, 0xe9);
            style.ForeColor = Color.Black;
            style.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            this.epOgrid1.AlternatingRowsDefaultCellStyle = style;
            this.epOgrid1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.epOgrid1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.epOgrid1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.epOgrid1.BackgroundColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            this.epOgrid1.BorderStyle = BorderStyle.None;
            this.epOgrid1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            style2.Alignment = DataGridViewContentAlignment.MiddleLeft;
            style2.BackColor = Color.FromArgb(0xff, 0xff, 0x80);
            style2.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            style2.ForeColor = SystemColors.WindowText;
            style2.SelectionBackColor = SystemColors.Highlight;
            style2.SelectionForeColor = SystemColors.HighlightText;
            style2.WrapMode = DataGridViewTriState.True;
            this.epOgrid1.ColumnHeadersDefaultCellStyle = style2;
            style3.Alignment = DataGridViewContentAlignment.MiddleLeft;
            style3.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            style3.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            style3.ForeColor = SystemColors.ControlText;
            style3.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style3.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            style3.WrapMode = DataGridViewTriState.False;
            this.epOgrid1.DefaultCellStyle = style3;
            this.epOgrid1.DeleteColumns = false;
            this.epOgrid1.FormName = "controlTlac";
            this.epOgrid1.GridRowSumar = "";
            this.epOgrid1.Location = new Point(0, 0);
            this.epOgrid1.Name = "epOgrid1";
            this.epOgrid1.NameForGrid = "controlTlac";
            this.epOgrid1.ReadOnly = true;
            style4.Alignment = DataGridViewContentAlignment.MiddleLeft;
            style4.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            style4.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            style4.ForeColor = SystemColors.WindowText;
            style4.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style4.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            style4.WrapMode = DataGridViewTriState.True;
            this.epOgrid1.RowHeadersDefaultCellStyle = style4;
            this.epOgrid1.RowHeadersWidth = 10;
            this.epOgrid1.ScrollBars = ScrollBars.Vertical;
            this.epOgrid1.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.epOgrid1.Size = new Size(0x1b4, 0xcb);
            this.epOgrid1.TabIndex = 40;
            this.epOgrid1.KeyDown += new KeyEventHandler(this.epOgrid1_KeyDown);
            this.epOgrid1.OnIns += new OnIns(this.epOgrid1_onIns);
            this.epOgrid1.CellEndEdit += new DataGridViewCellEventHandler(this.epOgrid1_CellEndEdit);
            this.epOgrid1.OnDel += new OnDel(this.epOgrid1_onDel);
            this.epOgrid1.CurrentCellChanged += new EventHandler(this.epOgrid1_CurrentCellChanged);
            this.epOgrid1.OnColumnChange += new OnColumnChange(this.epOgrid1_OnColumnChange);
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            base.Controls.Add(this.epOgrid1);
            base.Name = "controlTlac";
            base.Size = new Size(0x1b6, 0xce);
            base.Load += new EventHandler(this.controlTlac_Load);
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).EndInit();
            base.ResumeLayout(false);
        }
    }
}
