/*
 * A filter bar: the user picks a column in comPole, an operator in comOperator and a value in
 * comHodnota, and Calculate turns them into an expression string such as "Name LIKE 'Ab%'" or
 * "Price>100". Reading Condition recalculates that string, and every filter action goes through
 * Zmena, which updates the clear-filter link and raises OnFindChanged with the expression or with
 * "" to clear. Columns come from assigning myGrid, which reads the grid's visible columns into
 * sorted myColumns entries. Without a grid, DefaultValue binds myTable directly using ValueMember
 * and DisplayMember. myTable must be set before myGrid or DefaultValue, because both bind
 * comHodnota to it at assignment time, and Calculate relies on the resource manager that the Load
 * handler creates.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Printing;
using System.Resources;
using System.Reflection;
using System.Drawing.Text; 

using System.Data.OleDb; 
using System.Data.Sql;
using System.Data.SqlClient; 
using System.Data.Common; 
using System.Data; 
using MAIN.UI;
using MAIN.VAR;

namespace Office.UI
{
    public class controlF : UserControl
    {

        #region Deklaracia 

        /// <summary>
        /// Holds myColumns entries when filled from a grid. In table-only mode it holds the
        /// DefaultValue string as its single item.
        /// </summary>
        private System.Windows.Forms.ComboBox comPole;
        /// <summary>
        /// Starts with the three comparison symbols from the designer; the Load handler appends
        /// three localized text-match operators at indexes 3 to 5.
        /// </summary>
        private System.Windows.Forms.ComboBox comOperator;

        /// <summary>
        /// Bound to myTable, so its list and autocomplete show the values of whichever column
        /// comPole currently selects.
        /// </summary>
        private ComboBox comHodnota;

        /// <summary>
        /// Its Celkom value is compared with the table's row count to decide whether the
        /// clear-filter link is shown.
        /// </summary>
        public controlPocetZaznamov controlPocetZaznamov1;

        private DataGridView _myGrid;
        private LinkLabel linkFilter;
        private ResourceManager rm;

        /// <summary>
        /// Backing delegate for OnFindChanged; Zmena invokes it with either the built condition or
        /// "".
        /// </summary>
        private FindChanged findChanged;
        public event FindChanged OnFindChanged
        {
            add { findChanged += value; }
            remove { findChanged -= value; }
        }



        private bool bShowButtons = true;
        private bool bShowCount = true;

        /// <summary>
        /// Holds the last expression Calculate produced; it is overwritten on every read of
        /// Condition outside design mode.
        /// </summary>
        private string _Condition = "";
        private string _DefaultValue = null;
        private string _ValueMember = null;
        private string _DisplayMember = null;

        /// <summary>
        /// Set from the grid's DataSource. While it is null and comPole is empty, DefaultValue
        /// takes the table-only path.
        /// </summary>
        private DataView _myView = null;
        private DataTable _myTable = null;

        public ArrayList aGridView = new ArrayList();
        /// <summary>
        /// Contains one myColumns entry per visible grid column, sorted by header. When it is
        /// empty, Calculate builds the condition from ValueMember instead.
        /// </summary>
        private ArrayList ac = new ArrayList();
        private Color pmyColor = Color.FromArgb(215, 215, 215);


        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;
        #endregion

        public controlF()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();
        }

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #region Vytvorenie a inicializacia objektov od Designera
        private void InitializeComponent()
        {
            this.comPole = new System.Windows.Forms.ComboBox();
            this.comOperator = new System.Windows.Forms.ComboBox();
            this.comHodnota = new System.Windows.Forms.ComboBox();
            this.controlPocetZaznamov1 = new Office.UI.controlPocetZaznamov();
            this.linkFilter = new System.Windows.Forms.LinkLabel();
            this.SuspendLayout();

            comPole.BackColor = Color.FromArgb(233, 233, 233);
            comPole.DropDownStyle = ComboBoxStyle.DropDownList;
            comPole.FlatStyle = FlatStyle.Flat;
            comPole.FormattingEnabled = true;
            comPole.Location = new System.Drawing.Point(5, 4);
            comPole.Name = "comPole";
            comPole.Size = new Size(134, 21);
            comPole.TabIndex = 1;
            comPole.SelectedIndexChanged += new EventHandler(comPole_SelectedIndexChanged);

            comOperator.BackColor = Color.FromArgb(233, 233, 233);
            comOperator.DropDownStyle = ComboBoxStyle.DropDownList;
            comOperator.FlatStyle = FlatStyle.Flat;
            comOperator.FormattingEnabled = true;
            comOperator.Items.AddRange(new object[] { "=", "<", ">" });
            comOperator.Location = new System.Drawing.Point(142, 4);
            comOperator.Name = "comOperator";
            comOperator.Size = new Size(70, 21);
            comOperator.TabIndex = 2;


            this.comHodnota.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left)
                        | AnchorStyles.Right)));
            this.comHodnota.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            this.comHodnota.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.comHodnota.BackColor = Color.White;
            this.comHodnota.FlatStyle = FlatStyle.Flat;
            this.comHodnota.FormattingEnabled = true;
            this.comHodnota.Location = new System.Drawing.Point(217, 4);
            this.comHodnota.Name = "comHodnota";
            this.comHodnota.Size = new Size(260, 21);
            this.comHodnota.TabIndex = 0;
            this.comHodnota.SelectedIndexChanged += new EventHandler(comHodnota_SelectedIndexChanged);
            this.comHodnota.KeyDown += new KeyEventHandler(comHodnota_KeyDown);



            this.controlPocetZaznamov1.Aktualne = 0;
            this.controlPocetZaznamov1.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
            this.controlPocetZaznamov1.BackColor = Color.FromArgb(215, 215, 215);
            this.controlPocetZaznamov1.Celkom = 0;
            this.controlPocetZaznamov1.Location = new System.Drawing.Point(483, 5);
            this.controlPocetZaznamov1.Name = "controlPocetZaznamov1";
            this.controlPocetZaznamov1.Size = new Size(62, 20);
            this.controlPocetZaznamov1.TabIndex = 55;
            this.controlPocetZaznamov1.Load += new EventHandler(controlPocetZaznamov1_Load);

            this.linkFilter.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
            this.linkFilter.AutoSize = true;
            this.linkFilter.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(238)));
            this.linkFilter.LinkColor = Color.Red;
            this.linkFilter.Location = new System.Drawing.Point(558, 7);
            this.linkFilter.Name = "linkFilter";
            this.linkFilter.Size = new System.Drawing.Size(88, 13);
            this.linkFilter.TabIndex = 56;
            this.linkFilter.TabStop = true;
            this.linkFilter.Text = "Odstrániť filter";
            this.linkFilter.LinkClicked += new LinkLabelLinkClickedEventHandler(linkFilter_LinkClicked);
            // 
            // controlF
            // 
            this.BackColor = Color.FromArgb(215, 215, 215);
            this.Controls.Add(this.linkFilter);
            this.Controls.Add(this.controlPocetZaznamov1);
            this.Controls.Add(this.comHodnota);
            this.Controls.Add(this.comOperator);
            this.Controls.Add(this.comPole);
            this.DoubleBuffered = true;
            this.Name = "controlF";
            this.Size = new System.Drawing.Size(649, 30);
            this.Load += new EventHandler(controlF_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        /// <summary>
        /// Index 0 selects "=", because the designer adds the three symbols before the localized
        /// operators are appended here. rm is created only here, so any condition read before Load
        /// fails inside Calculate's catch.
        /// </summary>
        private void controlF_Load(object sender, EventArgs e)
        {
            this.comHodnota.Visible = true;
            comOperator.SelectedIndex = 0;
            this.Width = 617;
            linkFilter.Visible = false;

            rm = new ResourceManager("Office.UI.officeUI", typeof(controlF).Assembly);
            linkFilter.Text = rm.GetString("linkFilter", MAIN.VAR.SharedVariables.Culture);

            comOperator.Items.Add(rm.GetString("comContains", MAIN.VAR.SharedVariables.Culture));
            comOperator.Items.Add(rm.GetString("comStopWith", MAIN.VAR.SharedVariables.Culture));
            comOperator.Items.Add(rm.GetString("comStartWith", MAIN.VAR.SharedVariables.Culture));
        }


        #region Actions and Vars

        /// <summary>
        /// Applies the color to the control, the counter and the counter's label. A black
        /// background switches the label text to white so it stays readable.
        /// </summary>
        public Color myColor
        {
            get { return pmyColor; }
            set
            {
                pmyColor = value;
                controlPocetZaznamov1.lblPocet.BackColor = pmyColor;
                controlPocetZaznamov1.BackColor = pmyColor;
                this.BackColor = pmyColor;
                if (this.myColor == Color.Black)
                {
                    controlPocetZaznamov1.lblPocet.ForeColor = Color.White;
                }
            }
        }

        /// <summary>
        /// The getter recalculates on every read. A result ending in "=", "&lt;" or "&gt;" means
        /// the value was empty (for example "PRICE="), so "" is returned. The LIKE forms end in a
        /// quote, so an empty value with "contains" still gives "Name LIKE '%%'". A value assigned
        /// through the setter survives only until the next read outside design mode.
        /// </summary>
        public string Condition
        {
            get
            {
                if (!this.DesignMode)
                {
                    this.Calculate();
                    if (_Condition.EndsWith("=") |
                        _Condition.EndsWith(">") |
                        _Condition.EndsWith("<"))
                    {
                        _Condition = "";
                    }
                }
                return _Condition;
            }
            set
            {
                _Condition = value;
            }
        }

        public DataTable myTable
        {
            get { return _myTable; }
            set { _myTable = value; }
        }

        /// <summary>
        /// Builds _Condition from the current selections, choosing one of two paths depending on
        /// whether grid columns were loaded.
        /// </summary>
        private void Calculate()
        {
            try
            {
                if (!this.DesignMode)
                {
                    if (ac.Count == 0)
                    {
                        // Table-only path: the upper-cased ValueMember, the operator and the
                        // selected value, not the typed text; for example "id", "=" and 5 give
                        // "ID=5". A null ValueMember throws here and ends up in the catch.
                        _Condition = _ValueMember.ToUpper() + comOperator.Text + Convert.ToString(comHodnota.SelectedValue).Trim();
                        return;
                    }

                    myColumns myC = (myColumns)comPole.SelectedItem;



                    // Columns with a format starting with C or N, or with a Boolean value type,
                    // get the value inserted unquoted, so "Price", ">" and "100" give "Price>100".
                    if (myC.Format.StartsWith("C") | myC.Format.StartsWith("N") | myC.ValueType.ToUpper() == "BOOLEAN")
                    {
                        _Condition = myC.ColumnName.Trim() + comOperator.Text + comHodnota.Text.Trim();
                    }
                    else
                    {
                        // Doubling single quotes lets the value sit inside a quoted literal, so
                        // O'Neil becomes 'O''Neil'.
                        string sHodnota = comHodnota.Text.Trim().Replace("'", "''");
                        if (comOperator.Text == rm.GetString("comContains", MAIN.VAR.SharedVariables.Culture))
                        {
                            _Condition = myC.ColumnName.Trim() + " LIKE '%" + sHodnota + "%'";
                        }
                        else if (comOperator.Text == rm.GetString("comStopWith", MAIN.VAR.SharedVariables.Culture))
                        {
                            _Condition = myC.ColumnName.Trim() + " LIKE '%" + sHodnota + "'";
                        }
                        else if (comOperator.Text == rm.GetString("comStartWith", MAIN.VAR.SharedVariables.Culture))
                        {
                            _Condition = myC.ColumnName.Trim() + " LIKE '" + sHodnota + "%'";
                        }
                        else
                        {
                            // On a text column, "=", "<" and ">" all fall through to a prefix
                            // match, so "Name", "=" and "Ab" give "Name LIKE 'Ab%'".
                            _Condition = myC.ColumnName.Trim() + " LIKE '" + sHodnota + "%'";

                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // On any exception the message is shown and _Condition keeps its previous value.
                MAIN.UI.MessageBox.Show(ex.Message, msgboxLORVATRO.dlg.OK);
            }
        }

        public bool ShowCount
        {
            get { return bShowCount; }
            set
            {
                bShowCount = value;
                controlPocetZaznamov1.Visible = bShowCount;
            }
        }

        public bool ShowButtons
        {
            get { return this.bShowButtons; }
            set { bShowButtons = value; }
        }

        /// <summary>
        /// A null or empty value is stored but changes nothing else. In table-only mode,
        /// ValueMember and DisplayMember must both be set, since both are upper-cased without a
        /// null check.
        /// </summary>
        public string DefaultValue
        {
            get { return _DefaultValue; }
            set
            {
                _DefaultValue = value;

                if (_DefaultValue == null) return;
                if (_DefaultValue == "") return;

                if (_myView == null & comPole.Items.Count == 0)
                {
                    if (_ValueMember == null) return;


                    // The binding is set before the item is added, so comPole_SelectedIndexChanged
                    // cannot replace it: that handler fails on the string item and its catch
                    // discards the error.
                    comHodnota.DataSource = _myTable;
                    comHodnota.DisplayMember = _DisplayMember.ToUpper();
                    comHodnota.ValueMember = _ValueMember.ToUpper();

                    comPole.Items.Add(DefaultValue);
                    comPole.SelectedIndex = 0;
                    comHodnota.Text = "";
                    return;
                }

                // Grid mode: selects the column whose header matches case-insensitively. If no
                // header matches, the selection stays and only the value is cleared.
                for (int i = 0; i <= ac.Count - 1; i++)
                {
                    myColumns myC = (myColumns)ac[i];
                    if (myC.Header.ToUpper() == _DefaultValue.ToUpper())
                    {
                        comPole.SelectedItem = myC;
                        string stxt = myC.Header;
                        comPole.Text = stxt;
                        comHodnota.Text = "";
                        return;
                    }
                }
                comHodnota.Text = "";
            }
        }

        /// <summary>
        /// Points comHodnota's display and value members at the selected column, so its list shows
        /// that column from myTable. Any failure is ignored, including the cast failing on the
        /// string item used in table-only mode.
        /// </summary>
        private void comPole_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                myColumns myC = (myColumns)comPole.SelectedItem;

                comHodnota.DisplayMember = myC.ColumnName;
                comHodnota.ValueMember = myC.ColumnName;

            }
            catch (Exception)
            {
            }
        }

        public string DisplayMember
        {
            get { return _DisplayMember; }
            set { _DisplayMember = value; }
        }

        public string ValueMember
        {
            get { return _ValueMember; }
            set { _ValueMember = value; }
        }

        /// <summary>
        /// Enter applies the built condition and Space clears the filter. The key is not
        /// suppressed, so the space character still reaches the box.
        /// </summary>
        private void comHodnota_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                this.Zmena(sender, this.Condition);
            }
            else if (e.KeyCode == Keys.Space)
            {
                this.Zmena(sender, "");
            }
        }

        private void ZrusPodmienku(object sender)
        {
            this.Zmena(sender, "");
        }

        /// <summary>
        /// Shows the link when the counter's Celkom equals the table's row count (for example 50
        /// and 50) and hides it otherwise. Any exception, such as a null table, shows it. This runs
        /// before listeners are notified, so it sees the counter as it was before the change.
        /// </summary>
        private void VisibleOdstranFilter()
        {
            try
            {
                if (controlPocetZaznamov1.Celkom == _myTable.Rows.Count)
                {
                    linkFilter.Visible = true;
                    linkFilter.ForeColor = Color.Red;
                }
                else
                {
                    linkFilter.Visible = false;
                }
            }
            catch
            {
                linkFilter.Visible = true;
                linkFilter.ForeColor = Color.Red;
            }
        }

        /// <summary>
        /// Every filter action passes through this method: it updates the link first, then notifies
        /// OnFindChanged subscribers, if there are any.
        /// </summary>
        private void Zmena(object sender, string Select)
        {
            VisibleOdstranFilter();

            if (findChanged != null)
            {
                findChanged(sender, Select);
            }
        }

        /// <summary>
        /// Applies the current condition, the same as pressing Enter.
        /// </summary>
        private void btnHladaj_myClick(object sender, EventArgs e)
        {
            this.Zmena(sender, this.Condition);
        }

        private void btnZrus_myClick(object sender, EventArgs e)
        {
            this.Zmena(sender, "");
        }

        private void controlPocetZaznamov1_Load(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Has an effect only outside design mode. The grid's runtime type must be exactly one of
        /// the three names listed; any other type returns after the grid is stored, leaving ac and
        /// comPole as they were.
        /// </summary>
        public DataGridView myGrid
        {
            get { return _myGrid; }
            set
            {
                if (!this.DesignMode)
                {
                    _myGrid = value;
                    if (_myGrid == null) return;
                    try
                    {
                        if (_myGrid.GetType().ToString() != "System.Windows.Forms.DataGridView"
                            & _myGrid.GetType().ToString() != "MAIN.UI.EPOgridView"
                            & _myGrid.GetType().ToString() != "Office.UI.GridView") return;
                        // A DataSource that is not a DataView makes the cast throw, and the catch
                        // then leaves _myView null and stops before any columns are loaded.
                        _myView = (System.Data.DataView)_myGrid.DataSource;
                    }
                    catch
                    {
                        _myView = null;
                        return;
                    }


                    // The list is rebuilt from scratch and hidden columns are skipped.
                    // DataPropertyName becomes the filter column, HeaderText the shown label, the
                    // cell format picks numeric versus text handling in Calculate, and the value
                    // type name is checked for Boolean.
                    ac = new ArrayList();

                    //naplni combobox podla Columns DataGridView
                    for (int i = 0; i <= _myGrid.ColumnCount - 1; i++)
                    {
                        if (_myGrid.Columns[i].Visible)
                        {
                            myColumns myC = new myColumns();
                            myC.ColumnName = _myGrid.Columns[i].DataPropertyName;
                            myC.Header = _myGrid.Columns[i].HeaderText;
                            myC.Format = _myGrid.Columns[i].DefaultCellStyle.Format;
                            myC.ValueType = _myGrid.Columns[i].CellTemplate.ValueType.Name;
                            ac.Add(myC);
                        }
                    }


                    Sort(ref ac);
                    comPole.DataSource = ac;
                    comPole.DisplayMember = "Header";
                    // comHodnota is bound to whatever _myTable holds now, which is why myTable has
                    // to be assigned first.
                    comHodnota.DataSource = _myTable;
                    comHodnota.Text = "";

                    // Selecting the first header ties comHodnota to that column through comPole's
                    // change handler.
                    if (comPole.Items.Count > 0)
                    {
                        comPole.SelectedIndex = 0;
                    }
                }
            }
        }

        /// <summary>
        /// Sorts the list in place by Header using culture-sensitive comparison. For each position
        /// it scans the later entries and swaps whenever one sorts before the current entry,
        /// tracking the new header in a. For C, A, B: position 0 swaps C and A, giving A, C, B;
        /// position 1 swaps C and B, giving A, B, C.
        /// </summary>
        private void Sort(ref ArrayList ac)
        {
            string a, b;

            for (int i = 0; i <= ac.Count - 1; i++)
            {
                myColumns mc1 = (myColumns)ac[i];
                a = mc1.Header;
                for (int j = i + 1; j <= ac.Count - 1; j++)
                {
                    myColumns mc2 = (myColumns)ac[j];
                    b = mc2.Header;
                    if (string.Compare(a, b) == 1)
                    {
                        myColumns mc3 = (myColumns)ac[i];

                        ac[i] = ac[j];
                        ac[j] = mc3;

                        a = b;
                    }
                }
            }
        }

        /// <summary>
        /// Opens frmF as a modal dialog with the same table and grid. The grid must be a GridView,
        /// or the cast throws.
        /// </summary>
        private void btnDetailFind_myClick(object sender, EventArgs e)
        {
            frmF frm = new frmF();
            frm.myTable = _myTable;
            frm.myGrid = (GridView)_myGrid;
            frm.ShowDialog();
        }

        private void btnDetailFind_PaddingChanged(object sender, EventArgs e)
        {

        }

        private void btnTlac_myClick(object sender, EventArgs e)
        {

        }

        private void comHodnota_SelectedIndexChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Clicking the link clears the filter through the same path as Space.
        /// </summary>
        private void linkFilter_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            this.Zmena(sender, "");
        }
        #endregion
    }

    /// <summary>
    /// Describes one filterable grid column. Header is what comPole displays, ColumnName is the
    /// column placed into the expression, and Format and ValueType decide between the numeric and
    /// text forms in Calculate.
    /// </summary>
    public class myColumns
    {
        private string pHeader;
        private string pColumnName;
        private string pFormat;
        private string pValueType;

        public string ValueType
        {
            get { return pValueType; }
            set { pValueType = value; }
        }

        public string Format
        {
            get { return pFormat; }
            set { pFormat = value; }
        }

        public string Header
        {
            get { return pHeader; }
            set { pHeader = value; }
        }

        public string ColumnName
        {
            get { return pColumnName; }
            set { pColumnName = value; }
        }
    }
}
