/*
 * A Windows Forms window for running ad hoc SQL. The select box loads a table through iCDBMS into
 * the grid, the execute box runs a statement, and each run is logged to the SQL history with type
 * "S" or "E". The myTable field is state shared between handlers: only the select action sets it,
 * and the decrypt and save actions read it, so those two always work on the result of the last
 * load. The group box holding the table and index names appears only after a load returns a table.
 * The history dialog puts a logged statement back into the box matching its type, and a separate
 * pair of boxes converts text through an HTML helper.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using MAIN.UI;
using System.Data;
using O.PRINT;
using O.SS;
using O.STORAGE;
using O.STORAGE.CORE.CCORE;
using O.STORAGE.CODEBOOK;
using Office.UI;

namespace Office.UI
{
    public class frmDBMSTable : frmUI
    {
        private EPObutton btnOK;
        private GridView epOgrid1;

        /// <summary>
        /// Holds the result of the most recent load, including a null one, so a load that returns
        /// null replaces any earlier table here even though the grid still shows the old data.
        /// </summary>
        private DataTable myTable;
        /// <summary>
        /// The default view of myTable, bound to the grid, so sorting in the grid acts on this view
        /// rather than on the table's rows.
        /// </summary>
        private DataView myView;
        private TextBox txtSQL;
        private EPObutton btnDo;
        private TextBox txtExecute;
        private EPObutton btnExecute;
        private Label lblStart;
        private Label lblStop;
        private Label label3;
        private Label label4;
        private Label label1;
        private Label lblPocet;
        private CheckBox chboxKodovanie;
        private TextBox txtIndex;
        private Label label2;
        private EPObutton btnVykonaj;
        private Label label5;
        private TextBox txtTabulka;
        private GroupBox grp;
        private Label lblP;
        private EPObutton btnSaveTable;
        private TextBox txtSource;
        private EPObutton btnZakoduj;
        private TextBox txtSourceZakoduj;
        private EPObutton btnHistory;

        private System.ComponentModel.IContainer components = null;




        public frmDBMSTable()
        {
            this.InitializeComponent();
        }

        private void btnOK_myClick(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnDo_myClick(object sender, EventArgs e)
        {
            // The start label shows the wall-clock time with milliseconds appended, e.g.
            // "14:03:07:215". The stop label uses the same format.
            lblStart.Text = DateTime.Now.ToLongTimeString() + ":" + DateTime.Now.Millisecond.ToString();

            iCDBMS CDBMS = new iCDBMS();

            // The checkbox is read at the moment of the click; its CheckedChanged handler does
            // nothing, so toggling it has no effect until a button is pressed.
            myTable = CDBMS.LoadTable(txtSQL.Text, chboxKodovanie.Checked);

            // zapis do historie
            CMETA_OBJECT_SQL_HISTORY h = new CMETA_OBJECT_SQL_HISTORY();
            // The new history ID is one above the current maximum. Two windows logging at once
            // could read the same maximum.
            h.ID_SQL = h.maxID_SQL + 1;
            h.XDATE = DateTime.Now;
            h.XSQL = txtSQL.Text;
            // "S" marks a query typed in the select box. btnHistory_myClick uses this flag to put
            // a recalled statement back in the right box.
            h.POZN1 = "S";
            // The entry is written before the result is checked, so a query that returns null is
            // still logged.
            h.ADD();               

            if (myTable != null)
            {
                myView = myTable.DefaultView;

                epOgrid1.DataSource = myView;
                grp.Visible = true;
            }
            else
            {
                // On a null result the grid keeps its previous data, and the stop time and count
                // are not updated.
                grp.Visible = false;
                return;
            }

            lblStop.Text = DateTime.Now.ToLongTimeString() + ":" + DateTime.Now.Millisecond.ToString();

            // The count is taken from the table, not the view. A filter on the view would not
            // change it.
            lblPocet.Text = myTable.Rows.Count.ToString();
        }

        /// <summary>
        /// Releases the designer container's components only on an explicit dispose, then lets the
        /// base form release its own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
                components.Dispose();

            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            DataGridViewCellStyle dataGridViewCellStyle1 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle2 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle3 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle4 = new DataGridViewCellStyle();
            this.btnOK = new EPObutton();
            this.txtSQL = new TextBox();
            this.btnDo = new EPObutton();
            this.txtExecute = new TextBox();
            this.btnExecute = new EPObutton();
            this.lblStart = new Label();
            this.lblStop = new Label();
            this.label3 = new Label();
            this.label4 = new Label();
            this.label1 = new Label();
            this.lblPocet = new Label();
            this.chboxKodovanie = new CheckBox();
            this.txtIndex = new TextBox();
            this.label2 = new Label();
            this.btnVykonaj = new EPObutton();
            this.label5 = new Label();
            this.txtTabulka = new TextBox();
            this.grp = new GroupBox();
            this.lblP = new Label();
            this.epOgrid1 = new GridView();
            this.btnSaveTable = new EPObutton();
            this.txtSource = new TextBox();
            this.btnZakoduj = new EPObutton();
            this.txtSourceZakoduj = new TextBox();
            this.btnHistory = new EPObutton();
            this.grp.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).BeginInit();
            this.SuspendLayout();
            // 
            // btnOK
            // 
            this.btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnOK.BackColor = Color.FromArgb(215, 215, 215);
            this.btnOK.Caption = "Close";
            this.btnOK.Color = Color.FromArgb(233, 233, 233);
            this.btnOK.ColorBack = Color.FromArgb(215, 215, 215);
            this.btnOK.FlatStyle = FlatStyle.Flat;
            this.btnOK.Image = null;
            this.btnOK.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnOK.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnOK.Info = null;
            this.btnOK.Location = new Point(1017, 536);
            this.btnOK.Name = "btnOK";
            this.btnOK.Ratio = 25;
            this.btnOK.RectangleTextBox = false;
            this.btnOK.Size = new Size(65, 23);
            this.btnOK.TabIndex = 15;
            this.btnOK.TextAling = ContentAlignment.MiddleCenter;
            this.btnOK.UseBackColorSame = false;
            this.btnOK.UseRectangle = true;
            this.btnOK.useResolution = false;
            this.btnOK.myClick += new EPObutton.myClickEventHandler(this.btnOK_myClick);
            // 
            // txtSQL
            // 
            this.txtSQL.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.txtSQL.BorderStyle = BorderStyle.FixedSingle;
            this.txtSQL.Location = new Point(5, 511);
            this.txtSQL.Name = "txtSQL";
            this.txtSQL.Size = new Size(891, 20);
            this.txtSQL.TabIndex = 42;
            this.txtSQL.Text = "SELECT * FROM META_CLASS";
            // 
            // btnDo
            // 
            this.btnDo.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnDo.BackColor = Color.FromArgb(215, 215, 215);
            this.btnDo.Caption = "Select Table";
            this.btnDo.Color = Color.FromArgb(233, 233, 233);
            this.btnDo.ColorBack = Color.FromArgb(215, 215, 215);
            this.btnDo.FlatStyle = FlatStyle.Flat;
            this.btnDo.Image = null;
            this.btnDo.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnDo.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnDo.Info = null;
            this.btnDo.Location = new Point(900, 509);
            this.btnDo.Name = "btnDo";
            this.btnDo.Ratio = 25;
            this.btnDo.RectangleTextBox = false;
            this.btnDo.Size = new Size(97, 23);
            this.btnDo.TabIndex = 43;
            this.btnDo.TextAling = ContentAlignment.MiddleCenter;
            this.btnDo.UseBackColorSame = false;
            this.btnDo.UseRectangle = true;
            this.btnDo.useResolution = false;
            this.btnDo.myClick += new EPObutton.myClickEventHandler(this.btnDo_myClick);
            // 
            // txtExecute
            // 
            this.txtExecute.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.txtExecute.BorderStyle = BorderStyle.FixedSingle;
            this.txtExecute.Location = new Point(5, 536);
            this.txtExecute.Name = "txtExecute";
            this.txtExecute.Size = new Size(891, 20);
            this.txtExecute.TabIndex = 44;
            this.txtExecute.Text = "SELECT * FROM META_CLASS";
            // 
            // btnExecute
            // 
            this.btnExecute.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnExecute.BackColor = Color.FromArgb(215, 215, 215);
            this.btnExecute.Caption = "Execute";
            this.btnExecute.Color = Color.FromArgb(233, 233, 233);
            this.btnExecute.ColorBack = Color.FromArgb(215, 215, 215);
            this.btnExecute.FlatStyle = FlatStyle.Flat;
            this.btnExecute.Image = null;
            this.btnExecute.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnExecute.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnExecute.Info = null;
            this.btnExecute.Location = new Point(900, 535);
            this.btnExecute.Name = "btnExecute";
            this.btnExecute.Ratio = 25;
            this.btnExecute.RectangleTextBox = false;
            this.btnExecute.Size = new Size(97, 23);
            this.btnExecute.TabIndex = 45;
            this.btnExecute.TextAling = ContentAlignment.MiddleCenter;
            this.btnExecute.UseBackColorSame = false;
            this.btnExecute.UseRectangle = true;
            this.btnExecute.useResolution = false;
            this.btnExecute.myClick += new EPObutton.myClickEventHandler(this.btnExecute_myClick);
            // 
            // lblStart
            // 
            this.lblStart.AutoSize = true;
            this.lblStart.BackColor = Color.FromArgb(215, 215, 215);
            this.lblStart.Location = new Point(47, 492);
            this.lblStart.Name = "lblStart";
            this.lblStart.Size = new Size(39, 13);
            this.lblStart.TabIndex = 46;
            this.lblStart.Text = "lblStart";
            // 
            // lblStop
            // 
            this.lblStop.AutoSize = true;
            this.lblStop.BackColor = Color.FromArgb(215, 215, 215);
            this.lblStop.Location = new Point(255, 492);
            this.lblStop.Name = "lblStop";
            this.lblStop.Size = new Size(36, 13);
            this.lblStop.TabIndex = 47;
            this.lblStop.Text = "lblEnd";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.BackColor = Color.FromArgb(215, 215, 215);
            this.label3.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(238)));
            this.label3.Location = new Point(8, 492);
            this.label3.Name = "label3";
            this.label3.Size = new Size(34, 13);
            this.label3.TabIndex = 48;
            this.label3.Text = "Štart";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.BackColor = Color.FromArgb(215, 215, 215);
            this.label4.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(238)));
            this.label4.Location = new Point(215, 492);
            this.label4.Name = "label4";
            this.label4.Size = new Size(33, 13);
            this.label4.TabIndex = 49;
            this.label4.Text = "Stop";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.BackColor = Color.FromArgb(215, 215, 215);
            this.label1.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(238)));
            this.label1.Location = new Point(386, 492);
            this.label1.Name = "label1";
            this.label1.Size = new Size(40, 13);
            this.label1.TabIndex = 51;
            this.label1.Text = "Počet";
            // 
            // lblPocet
            // 
            this.lblPocet.AutoSize = true;
            this.lblPocet.BackColor = Color.FromArgb(215, 215, 215);
            this.lblPocet.Location = new Point(426, 492);
            this.lblPocet.Name = "lblPocet";
            this.lblPocet.Size = new Size(45, 13);
            this.lblPocet.TabIndex = 50;
            this.lblPocet.Text = "lblPocet";
            // 
            // chboxKodovanie
            // 
            this.chboxKodovanie.AutoSize = true;
            this.chboxKodovanie.BackColor = Color.FromArgb(215, 215, 215);
            this.chboxKodovanie.Location = new Point(6, 459);
            this.chboxKodovanie.Name = "chboxKodovanie";
            this.chboxKodovanie.Size = new Size(91, 17);
            this.chboxKodovanie.TabIndex = 52;
            this.chboxKodovanie.Text = "DeKodovanie";
            this.chboxKodovanie.UseVisualStyleBackColor = false;
            this.chboxKodovanie.CheckedChanged += new EventHandler(this.chboxKodovanie_CheckedChanged);
            // 
            // txtIndex
            // 
            this.txtIndex.Anchor = AnchorStyles.None;
            this.txtIndex.BorderStyle = BorderStyle.FixedSingle;
            this.txtIndex.Location = new Point(314, 11);
            this.txtIndex.Name = "txtIndex";
            this.txtIndex.Size = new Size(121, 20);
            this.txtIndex.TabIndex = 54;
            // 
            // label2
            // 
            this.label2.Anchor = AnchorStyles.None;
            this.label2.AutoSize = true;
            this.label2.BackColor = Color.FromArgb(215, 215, 215);
            this.label2.Location = new Point(233, 14);
            this.label2.Name = "label2";
            this.label2.Size = new Size(75, 13);
            this.label2.TabIndex = 55;
            this.label2.Text = "Primárny index";
            // 
            // btnVykonaj
            // 
            this.btnVykonaj.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnVykonaj.BackColor = Color.FromArgb(215, 215, 215);
            this.btnVykonaj.Caption = "Vykonaj";
            this.btnVykonaj.Color = Color.FromArgb(233, 233, 233);
            this.btnVykonaj.ColorBack = Color.FromArgb(215, 215, 215);
            this.btnVykonaj.FlatStyle = FlatStyle.Flat;
            this.btnVykonaj.Image = null;
            this.btnVykonaj.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnVykonaj.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnVykonaj.Info = null;
            this.btnVykonaj.Location = new Point(442, 8);
            this.btnVykonaj.Name = "btnVykonaj";
            this.btnVykonaj.Ratio = 25;
            this.btnVykonaj.RectangleTextBox = false;
            this.btnVykonaj.Size = new Size(68, 23);
            this.btnVykonaj.TabIndex = 56;
            this.btnVykonaj.TextAling = ContentAlignment.MiddleCenter;
            this.btnVykonaj.UseBackColorSame = false;
            this.btnVykonaj.UseRectangle = true;
            this.btnVykonaj.useResolution = false;
            this.btnVykonaj.myClick += new EPObutton.myClickEventHandler(this.btnVykonaj_myClick);
            // 
            // label5
            // 
            this.label5.Anchor = AnchorStyles.None;
            this.label5.AutoSize = true;
            this.label5.BackColor = Color.FromArgb(215, 215, 215);
            this.label5.Location = new Point(23, 13);
            this.label5.Name = "label5";
            this.label5.Size = new Size(77, 13);
            this.label5.TabIndex = 58;
            this.label5.Text = "Tabuľka meno";
            // 
            // txtTabulka
            // 
            this.txtTabulka.Anchor = AnchorStyles.None;
            this.txtTabulka.BorderStyle = BorderStyle.FixedSingle;
            this.txtTabulka.Location = new Point(106, 11);
            this.txtTabulka.Name = "txtTabulka";
            this.txtTabulka.Size = new Size(121, 20);
            this.txtTabulka.TabIndex = 57;
            // 
            // grp
            // 
            this.grp.BackColor = Color.FromArgb(215, 215, 215);
            this.grp.Controls.Add(this.lblP);
            this.grp.Controls.Add(this.btnVykonaj);
            this.grp.Controls.Add(this.label5);
            this.grp.Controls.Add(this.txtIndex);
            this.grp.Controls.Add(this.txtTabulka);
            this.grp.Controls.Add(this.label2);
            this.grp.Location = new Point(99, 448);
            this.grp.Name = "grp";
            this.grp.Size = new Size(592, 36);
            this.grp.TabIndex = 59;
            this.grp.TabStop = false;
            this.grp.Visible = false;
            // 
            // lblP
            // 
            this.lblP.Anchor = AnchorStyles.None;
            this.lblP.AutoSize = true;
            this.lblP.BackColor = Color.FromArgb(215, 215, 215);
            this.lblP.Location = new Point(516, 12);
            this.lblP.Name = "lblP";
            this.lblP.Size = new Size(16, 13);
            this.lblP.TabIndex = 59;
            this.lblP.Text = "...";
            // 
            // epOgrid1
            // 
            this.epOgrid1.AllowUserToAddRows = false;
            this.epOgrid1.AllowUserToDeleteRows = false;
            this.epOgrid1.AllowUserToOrderColumns = true;
            dataGridViewCellStyle1.BackColor = Color.FromArgb(233, 233, 233);
            dataGridViewCellStyle1.ForeColor = Color.Black;
            dataGridViewCellStyle1.SelectionBackColor = Color.FromArgb(198, 198, 255);
            dataGridViewCellStyle1.SelectionForeColor = Color.FromArgb(0, 10, 255);
            this.epOgrid1.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            this.epOgrid1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.epOgrid1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.epOgrid1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.epOgrid1.BackgroundColor = Color.FromArgb(215, 215, 215);
            this.epOgrid1.BorderStyle = BorderStyle.None;
            this.epOgrid1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            dataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = Color.FromArgb(255, 255, 128);
            dataGridViewCellStyle2.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle2.ForeColor = SystemColors.WindowText;
            dataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = DataGridViewTriState.True;
            this.epOgrid1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2;
            dataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = Color.FromArgb(215, 215, 215);
            dataGridViewCellStyle3.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle3.ForeColor = SystemColors.ControlText;
            dataGridViewCellStyle3.SelectionBackColor = Color.FromArgb(198, 198, 255);
            dataGridViewCellStyle3.SelectionForeColor = Color.FromArgb(0, 10, 255);
            dataGridViewCellStyle3.WrapMode = DataGridViewTriState.False;
            this.epOgrid1.DefaultCellStyle = dataGridViewCellStyle3;
            this.epOgrid1.DeleteColumns = false;
            this.epOgrid1.FormName = "Form1";
            this.epOgrid1.Location = new Point(5, 23);
            this.epOgrid1.Name = "epOgrid1";
            this.epOgrid1.NameForGrid = null;
            dataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle4.BackColor = Color.FromArgb(215, 215, 215);
            dataGridViewCellStyle4.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle4.ForeColor = SystemColors.WindowText;
            dataGridViewCellStyle4.SelectionBackColor = Color.FromArgb(198, 198, 255);
            dataGridViewCellStyle4.SelectionForeColor = Color.FromArgb(0, 10, 255);
            dataGridViewCellStyle4.WrapMode = DataGridViewTriState.True;
            this.epOgrid1.RowHeadersDefaultCellStyle = dataGridViewCellStyle4;
            this.epOgrid1.RowHeadersWidth = 10;
            this.epOgrid1.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.epOgrid1.Size = new Size(1078, 419);
            this.epOgrid1.TabIndex = 41;
            // 
            // btnSaveTable
            // 
            this.btnSaveTable.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnSaveTable.BackColor = Color.FromArgb(215, 215, 215);
            this.btnSaveTable.Caption = "Save table to MDB";
            this.btnSaveTable.Color = Color.FromArgb(233, 233, 233);
            this.btnSaveTable.ColorBack = Color.FromArgb(215, 215, 215);
            this.btnSaveTable.FlatStyle = FlatStyle.Flat;
            this.btnSaveTable.Image = null;
            this.btnSaveTable.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnSaveTable.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnSaveTable.Info = null;
            this.btnSaveTable.Location = new Point(697, 456);
            this.btnSaveTable.Name = "btnSaveTable";
            this.btnSaveTable.Ratio = 25;
            this.btnSaveTable.RectangleTextBox = false;
            this.btnSaveTable.Size = new Size(119, 23);
            this.btnSaveTable.TabIndex = 60;
            this.btnSaveTable.TextAling = ContentAlignment.MiddleCenter;
            this.btnSaveTable.UseBackColorSame = false;
            this.btnSaveTable.UseRectangle = true;
            this.btnSaveTable.useResolution = false;
            this.btnSaveTable.myClick += new EPObutton.myClickEventHandler(this.btnSaveTable_myClick);
            // 
            // txtSource
            // 
            this.txtSource.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.txtSource.BorderStyle = BorderStyle.FixedSingle;
            this.txtSource.Location = new Point(528, 487);
            this.txtSource.Name = "txtSource";
            this.txtSource.Size = new Size(163, 20);
            this.txtSource.TabIndex = 61;
            // 
            // btnZakoduj
            // 
            this.btnZakoduj.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnZakoduj.BackColor = Color.FromArgb(215, 215, 215);
            this.btnZakoduj.Caption = "Zakóduj";
            this.btnZakoduj.Color = Color.FromArgb(233, 233, 233);
            this.btnZakoduj.ColorBack = Color.FromArgb(215, 215, 215);
            this.btnZakoduj.FlatStyle = FlatStyle.Flat;
            this.btnZakoduj.Image = null;
            this.btnZakoduj.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnZakoduj.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnZakoduj.Info = null;
            this.btnZakoduj.Location = new Point(697, 485);
            this.btnZakoduj.Name = "btnZakoduj";
            this.btnZakoduj.Ratio = 25;
            this.btnZakoduj.RectangleTextBox = false;
            this.btnZakoduj.Size = new Size(97, 23);
            this.btnZakoduj.TabIndex = 62;
            this.btnZakoduj.TextAling = ContentAlignment.MiddleCenter;
            this.btnZakoduj.UseBackColorSame = false;
            this.btnZakoduj.UseRectangle = true;
            this.btnZakoduj.useResolution = false;
            this.btnZakoduj.myClick += new EPObutton.myClickEventHandler(this.btnZakoduj_myClick);
            // 
            // txtSourceZakoduj
            // 
            this.txtSourceZakoduj.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.txtSourceZakoduj.BorderStyle = BorderStyle.FixedSingle;
            this.txtSourceZakoduj.Location = new Point(800, 485);
            this.txtSourceZakoduj.Name = "txtSourceZakoduj";
            this.txtSourceZakoduj.Size = new Size(283, 20);
            this.txtSourceZakoduj.TabIndex = 63;
            // 
            // btnHistory
            // 
            this.btnHistory.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnHistory.BackColor = Color.FromArgb(215, 215, 215);
            this.btnHistory.Caption = "História";
            this.btnHistory.Color = Color.FromArgb(233, 233, 233);
            this.btnHistory.ColorBack = Color.FromArgb(215, 215, 215);
            this.btnHistory.FlatStyle = FlatStyle.Flat;
            this.btnHistory.Image = null;
            this.btnHistory.ImageAlign = ContentAlignment.MiddleCenter;
            this.btnHistory.ImageAlingMy = ContentAlignment.MiddleCenter;
            this.btnHistory.Info = null;
            this.btnHistory.Location = new Point(980, 452);
            this.btnHistory.Name = "btnHistory";
            this.btnHistory.Ratio = 25;
            this.btnHistory.RectangleTextBox = false;
            this.btnHistory.Size = new Size(97, 23);
            this.btnHistory.TabIndex = 64;
            this.btnHistory.TextAling = ContentAlignment.MiddleCenter;
            this.btnHistory.UseBackColorSame = false;
            this.btnHistory.UseRectangle = true;
            this.btnHistory.useResolution = false;
            this.btnHistory.myClick += new EPObutton.myClickEventHandler(this.btnHistory_myClick);
            // 
            // frmDBMSTable
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Caption = "DBMS Table";
            this.ClientSize = new Size(1089, 564);
            this.Controls.Add(this.btnHistory);
            this.Controls.Add(this.txtSourceZakoduj);
            this.Controls.Add(this.btnZakoduj);
            this.Controls.Add(this.txtSource);
            this.Controls.Add(this.btnSaveTable);
            this.Controls.Add(this.grp);
            this.Controls.Add(this.chboxKodovanie);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.lblPocet);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.lblStop);
            this.Controls.Add(this.lblStart);
            this.Controls.Add(this.btnExecute);
            this.Controls.Add(this.txtExecute);
            this.Controls.Add(this.btnDo);
            this.Controls.Add(this.txtSQL);
            this.Controls.Add(this.epOgrid1);
            this.Controls.Add(this.btnOK);
            this.Name = "frmDBMSTable";
            this.Ratio = 5;
            this.Text = "DBMS Table";
            this.Load += new EventHandler(this.frmDBMSTable_Load);
            this.Controls.SetChildIndex(this.btnOK, 0);
            this.Controls.SetChildIndex(this.epOgrid1, 0);
            this.Controls.SetChildIndex(this.txtSQL, 0);
            this.Controls.SetChildIndex(this.btnDo, 0);
            this.Controls.SetChildIndex(this.txtExecute, 0);
            this.Controls.SetChildIndex(this.btnExecute, 0);
            this.Controls.SetChildIndex(this.lblStart, 0);
            this.Controls.SetChildIndex(this.lblStop, 0);
            this.Controls.SetChildIndex(this.label3, 0);
            this.Controls.SetChildIndex(this.label4, 0);
            this.Controls.SetChildIndex(this.lblPocet, 0);
            this.Controls.SetChildIndex(this.label1, 0);
            this.Controls.SetChildIndex(this.chboxKodovanie, 0);
            this.Controls.SetChildIndex(this.grp, 0);
            this.Controls.SetChildIndex(this.btnSaveTable, 0);
            this.Controls.SetChildIndex(this.txtSource, 0);
            this.Controls.SetChildIndex(this.btnZakoduj, 0);
            this.Controls.SetChildIndex(this.txtSourceZakoduj, 0);
            this.Controls.SetChildIndex(this.btnHistory, 0);
            this.grp.ResumeLayout(false);
            this.grp.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        /// <summary>
        /// The grid is built with DeleteColumns off and only switched on at load, so the designer
        /// settings stay as they are.
        /// </summary>
        private void frmDBMSTable_Load(object sender, EventArgs e)
        {
            epOgrid1.DeleteColumns = true;
        }

        private void btnExecute_myClick(object sender, EventArgs e)
        {
            iCDBMS CDBMS = new iCDBMS();

            // The result of Execute is not read. If Execute throws, the history entry below is
            // never written.
            CDBMS.Execute(txtExecute.Text);

            // zapis do historie
            CMETA_OBJECT_SQL_HISTORY h = new CMETA_OBJECT_SQL_HISTORY();
            h.ID_SQL = h.maxID_SQL + 1;
            h.XDATE = DateTime.Now;
            h.XSQL = txtExecute.Text;
            // "E" marks a statement run through the execute box.
            h.POZN1 = "E";
            h.ADD();
        }

        /// <summary>
        /// Left empty; the select and decrypt actions read chboxKodovanie.Checked directly when
        /// they run.
        /// </summary>
        private void chboxKodovanie_CheckedChanged(object sender, EventArgs e)
        {

        }

        private void btnVykonaj_myClick(object sender, EventArgs e)
        {
            DialogResult dr = MAIN.UI.MessageBox.Show("Pozor nebezpečná operácia, len po dohodnutí zo správcom systému!", MAIN.UI.msgboxLORVATRO.dlg.question);
            // Decryption only runs on a Yes answer. It works on the table last loaded by
            // btnDo_myClick, using the table and index names typed in the group box.
            if (dr == DialogResult.Yes)
            {
                iCDBMS CDBMS = new iCDBMS();
                // Takes the same decode flag as the select action, together with the names typed
                // in the group box.
                CDBMS.DecryptTable(myTable, txtTabulka.Text, txtIndex.Text, chboxKodovanie.Checked);

                MAIN.UI.MessageBox.Show("Ukončené", MAIN.UI.msgboxLORVATRO.dlg.Info);
                
            }
        }

        private void btnSaveTable_myClick(object sender, EventArgs e)
        {
            // Both the table name and the primary index name are required before saving.
            if (txtTabulka.Text == "")
            {
                MAIN.UI.MessageBox.Show("Nie je názov tabuľky!", MAIN.UI.msgboxLORVATRO.dlg.exclamation);
                return;
            }
            if (txtIndex.Text == "")
            {
                MAIN.UI.MessageBox.Show("Nie je názov indexu primárneho!", MAIN.UI.msgboxLORVATRO.dlg.exclamation);
                return;
            }
            O.PRINT.Utils u = new O.PRINT.Utils(O.PRINT.Utils.eAction.Barcode);
            // Saves myTable, the table last loaded by the select action, under the table and index
            // names typed in the group box; the remaining arguments are passed exactly as written.
            u.SaveTableMDB(myTable, txtTabulka.Text, "", txtIndex.Text, true, true, true);                        
        }

        private void btnZakoduj_myClick(object sender, EventArgs e)
        {
            // Only fills the second box with the converted text; no other handler reads either
            // box.
            txtSourceZakoduj.Text = O.SS.html.ConvertToHTML_(txtSource.Text);
        }

        private void btnHistory_myClick(object sender, EventArgs e)
        {
            DialogResult dr;
            frmSQLHistory f = new frmSQLHistory();

            // The dialog is modal, and f.TYP and f.SQL are read only when it closes with OK, so
            // cancelling leaves both boxes untouched.
            dr = f.ShowDialog();
            if(dr == DialogResult.OK)
            {
                // A history entry with any type other than "S" or "E" changes neither box.
                if (f.TYP == "S")
                    txtSQL.Text = f.SQL;
                else
                if (f.TYP == "E")
                    txtExecute.Text = f.SQL;
            }
        }
    }
}
