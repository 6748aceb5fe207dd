/*
 * A dialog that turns one row of another GridView into an editable list. On Load it builds a
 * NAME/CAPTION/VALUE table with one row per visible column of pG at pCurrentRowIndex, and binds it
 * to gridView1. The save button, the save link and Ctrl+S all close the form with DialogResult.OK,
 * and the cancel button closes it with Cancel. The form itself writes nothing back. Button
 * captions, link text and title come from the officeUI resources in SharedVariables.Culture.
 */
namespace Office.UI
{
    using MAIN.UI;
    using MAIN.VAR;
    using SharedVariables = MAIN.VAR.SharedVariables;
    using System;
    using System.ComponentModel;
    using System.Data;
    using System.Drawing;
    using System.Resources;
    using System.Windows.Forms;

    /// <summary>
    /// Lists the visible columns of one row of another grid as name/caption/value rows; after OK
    /// the caller reads the edited values through g.
    /// </summary>
    public class frmTestGrid : MAIN.UI.frmUI
    {
        private GridView gridView1;
        private IContainer components = null;
        /// <summary>
        /// Row of pG to show, fixed in the constructor.
        /// </summary>
        private int pCurrentRowIndex = 0;
        /// <summary>
        /// Source grid, only read here.
        /// </summary>
        private GridView pG;
        /// <summary>
        /// Resource lookups for all captions, used in the constructor and in Load.
        /// </summary>
        private ResourceManager rm;
        private MAIN.UI.EPObutton btnSave;
        private MAIN.UI.EPObutton btnCancel;
        private LinkLabel linkSave;

        /// <summary>
        /// CurrentRowIndex must be a valid row index in g when Load runs, or Load throws.
        /// </summary>
        public frmTestGrid(GridView g, int CurrentRowIndex)
        {
            this.InitializeComponent();
            this.pG = g;
            this.pCurrentRowIndex = CurrentRowIndex;
            // Resources are read after InitializeComponent, so the localized strings replace the
            // designer's placeholder text.
            this.rm = new ResourceManager("Office.UI.officeUI", typeof(frmTestGrid).Assembly);
            this.linkSave.Text = this.rm.GetString("linkSave", SharedVariables.Culture);
            this.btnSave.Caption = this.rm.GetString("btnSave", SharedVariables.Culture);
            this.btnCancel.Caption = this.rm.GetString("btnCancel", SharedVariables.Culture);
            this.Text = this.rm.GetString("frmTestGrid", SharedVariables.Culture);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void btnSave_myClick(object sender, EventArgs e)
        {
            // Setting DialogResult before Close makes ShowDialog return OK to the caller.
            base.DialogResult = DialogResult.OK;
            base.Close();
        }

        private void btnCancel_myClick(object sender, EventArgs e)
        {
            base.DialogResult = DialogResult.Cancel;
            base.Close();
        }

        private void frmTestGrid_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+S confirms like the save button; this depends on the form receiving key events
            // before the grid does.
            if (((e.Modifiers == Keys.Control) & (e.KeyCode == Keys.S)))
            {
                this.btnSave_myClick(null, null);
            }
        }

        private void frmTestGrid_Load(object sender, EventArgs e)
        {
            DataRow row;
            // Columns added by name alone are string columns, so VALUE holds each cell's value as
            // text.
            DataTable table = new DataTable();
            table.TableName = "EditTable";
            table.Columns.Add("NAME");
            table.Columns.Add("CAPTION");
            table.Columns.Add("VALUE");
            int num = 0;
            // Inclusive upper bound: for 6 columns num runs 0 to 5.
            int num2 = this.pG.ColumnCount - 1;
            while (num <= num2)
            {
                // Hidden columns are skipped, so row positions here do not match column indexes in
                // the source grid.
                if (this.pG.Columns[num].Visible)
                {
                    row = table.NewRow();
                    row["NAME"] = this.pG.Columns[num].Name;
                    row["CAPTION"] = this.pG.Columns[num].HeaderText;
                    // Values are copied into the local table; edits reach the source grid only
                    // when the caller (GridView.ShowDetailRow) writes them back after OK.
                    row["VALUE"] = this.pG.Rows[this.pCurrentRowIndex].Cells[num].Value;
                    table.Rows.Add(row);
                }
                num++;
            }
            // Binding produces the three columns in NAME, CAPTION, VALUE order, which the
            // index-based settings below rely on.
            this.gridView1.DataSource = table;
            // Column 0 is NAME, kept only as a key; 1 is the read-only caption, 2 the editable
            // value.
            this.gridView1.Columns[0].Visible = false;
            this.gridView1.Columns[1].ReadOnly = true;
            this.gridView1.Columns[1].HeaderText = this.rm.GetString("colName", SharedVariables.Culture);
            this.gridView1.Columns[1].AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
            this.gridView1.Columns[2].HeaderText = this.rm.GetString("colValue", SharedVariables.Culture);
            this.gridView1.Columns[2].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
        }

        /// <summary>
        /// Replacing gridView1 through this setter after Load does not rebind or reparent the new
        /// grid.
        /// </summary>
        public GridView g
        {
            get
            {
                return this.gridView1;
            }
            set
            {
                this.gridView1 = value;
            }
        }

        private void gridView1_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
        }

        /// <summary>
        /// Builds the grid, the two buttons and the save link with placeholder captions that the
        /// constructor replaces. It also hooks Load and KeyDown on the form itself.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            DataGridViewCellStyle style3 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle = new DataGridViewCellStyle();
            DataGridViewCellStyle style4 = new DataGridViewCellStyle();
            DataGridViewCellStyle style5 = new DataGridViewCellStyle();
            this.btnSave = new MAIN.UI.EPObutton();
            this.btnCancel = new MAIN.UI.EPObutton();
            this.linkSave = new LinkLabel();
            this.gridView1 = new GridView();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            base.SuspendLayout();
            this.btnSave.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
            this.btnSave.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            this.btnSave.Caption = "Uložiť";
            this.btnSave.Color = Color.FromArgb(0xe9, 0xe9, 0xe9);
            this.btnSave.ColorBack = Color.FromArgb(0xd7, 0xd7, 0xd7);
            this.btnSave.FlatStyle = FlatStyle.Flat;
            this.btnSave.Image = null;
            this.btnSave.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnSave.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnSave.Info = null;
            this.btnSave.Location = new Point(0xcc, 0x175);
            this.btnSave.Name = "btnSave";
            this.btnSave.Ratio = 0x19;
            this.btnSave.RectangleTextBox = false;
            this.btnSave.Size = new Size(60, 0x17);
            this.btnSave.TabIndex = 0x15;
            this.btnSave.TextAling = ContentAlignment.MiddleCenter;
            this.btnSave.UseBackColorSame = false;
            this.btnSave.UseRectangle = true;
            this.btnSave.useResolution = false;
            this.btnSave.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnSave_myClick);
            this.btnCancel.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
            this.btnCancel.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            this.btnCancel.Caption = "Zavrieť";
            this.btnCancel.Color = Color.FromArgb(0xe9, 0xe9, 0xe9);
            this.btnCancel.ColorBack = Color.FromArgb(0xd7, 0xd7, 0xd7);
            this.btnCancel.FlatStyle = FlatStyle.Flat;
            this.btnCancel.Image = null;
            this.btnCancel.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnCancel.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnCancel.Info = null;
            this.btnCancel.Location = new Point(0x8d, 0x175);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Ratio = 0x19;
            this.btnCancel.RectangleTextBox = false;
            this.btnCancel.Size = new Size(60, 0x17);
            this.btnCancel.TabIndex = 0x16;
            this.btnCancel.TextAling = ContentAlignment.MiddleCenter;
            this.btnCancel.UseBackColorSame = false;
            this.btnCancel.UseRectangle = true;
            this.btnCancel.useResolution = false;
            this.btnCancel.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnCancel_myClick);
            this.linkSave.AutoSize = true;
            this.linkSave.Location = new Point(12, 0x17d);
            this.linkSave.Name = "linkSave";
            this.linkSave.Size = new Size(90, 13);
            this.linkSave.TabIndex = 0x17;
            this.linkSave.TabStop = true;
            this.linkSave.Text = "Uložiť (CTRL + S)";
            this.linkSave.LinkClicked += new LinkLabelLinkClickedEventHandler(this.linkSave_LinkClicked);
            style3.BackColor = Color.FromArgb(0xe9, 0xe9, 0xe9);
            style3.ForeColor = Color.Black;
            style3.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style3.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            this.gridView1.AlternatingRowsDefaultCellStyle = style3;
            this.gridView1.AllowUserToAddRows = false;
            this.gridView1.AllowUserToDeleteRows = false;
            this.gridView1.AllowUserToOrderColumns = true;
            this.gridView1.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Bottom | AnchorStyles.Top;
            this.gridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.gridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.gridView1.BackgroundColor = Color.Black;
            this.gridView1.BorderStyle = BorderStyle.None;
            this.gridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            dataGridViewCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle.BackColor = Color.FromArgb(170, 170, 170);
            dataGridViewCellStyle.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            dataGridViewCellStyle.ForeColor = SystemColors.WindowText;
            dataGridViewCellStyle.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle.WrapMode = DataGridViewTriState.True;
            this.gridView1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle;
            style4.Alignment = DataGridViewContentAlignment.MiddleLeft;
            style4.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            style4.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            style4.ForeColor = SystemColors.ControlText;
            style4.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style4.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            style4.WrapMode = DataGridViewTriState.False;
            this.gridView1.DefaultCellStyle = style4;
            this.gridView1.DeleteColumns = false;
            this.gridView1.FormName = "Form1";
            this.gridView1.GridRowSumar = "";
            this.gridView1.Location = new Point(6, 26);
            this.gridView1.Name = "gridView1";
            this.gridView1.NameForGrid = null;
            style5.Alignment = DataGridViewContentAlignment.MiddleLeft;
            style5.BackColor = Color.FromArgb(0xd7, 0xd7, 0xd7);
            style5.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            style5.ForeColor = SystemColors.WindowText;
            style5.SelectionBackColor = Color.FromArgb(0xc6, 0xc6, 0xff);
            style5.SelectionForeColor = Color.FromArgb(0, 10, 0xff);
            style5.WrapMode = DataGridViewTriState.True;
            this.gridView1.RowHeadersDefaultCellStyle = style5;
            this.gridView1.RowHeadersWidth = 10;
            this.gridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.gridView1.Size = new Size(0x18d, 340);
            this.gridView1.TabIndex = 0;
            this.gridView1.CellBeginEdit += new DataGridViewCellCancelEventHandler(this.gridView1_CellBeginEdit);
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            base.Caption = "Zoznam hodnôt záznamu";
            base.ClientSize = new Size(0x19a, 0x193);
            base.Controls.Add(this.linkSave);
            base.Controls.Add(this.btnCancel);
            base.Controls.Add(this.btnSave);
            base.Controls.Add(this.gridView1);
            base.Name = "frmTestGrid";
            base.Ratio = 4;
            this.Text = "Zoznam hodnôt záznamu";
            this.Load += new EventHandler(this.frmTestGrid_Load);
            this.KeyDown += new KeyEventHandler(this.frmTestGrid_KeyDown);
            base.Controls.SetChildIndex(this.gridView1, 0);
            base.Controls.SetChildIndex(this.btnSave, 0);
            base.Controls.SetChildIndex(this.btnCancel, 0);
            base.Controls.SetChildIndex(this.linkSave, 0);
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            base.ResumeLayout(false);
            base.PerformLayout();
        }

        private void linkSave_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            // The link is a third way to confirm, alongside the save button and Ctrl+S.
            this.btnSave_myClick(null, null);
        }
    }
}
