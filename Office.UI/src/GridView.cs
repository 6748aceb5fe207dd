/*
 * Extends the Windows Forms DataGridView with a fixed look, a context menu and key shortcuts that
 * raise the grid's own events, and rebuilds its columns from stored layouts. LoadGridSettings
 * fills nine parallel lists through LoadColumns, keyed by the static FormName that every grid
 * shares. It keeps those lists between calls while aName is non-empty, and Clear resets that. Each
 * list entry then becomes a new text column or relabels a surviving bound column. The context
 * menu, F9 and middle double-clicks on headers open dialogs that change visibility, captions,
 * formats or row values. SaveXML exports the bound DataView's visible columns under their header
 * texts, and OpenExcel writes that export to a temporary folder and starts Excel on it.
 */
namespace Office.UI
{
    #region Using directives
    
    using System;
    using System.Data;
    using System.Collections;
    using System.ComponentModel;
    using System.Drawing;
    using System.IO;
    using System.Diagnostics;
    using System.Windows.Forms;
    using System.Resources;
    using System.Text;
    using MAIN.UI;
    using MAIN.VAR;
    using SharedVariables = MAIN.VAR.SharedVariables;

    #endregion


    /// <summary>
    /// pFormName and pDeleteColumns are static, so FormName and DeleteColumns are shared by every
    /// GridView in the process: setting them on one grid changes them for all.
    /// </summary>
    public class GridView : System.Windows.Forms.DataGridView
    {
        /// <summary>
        /// Created by InitializeComponent and disposed together with the grid in Dispose.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

		#region Dispose -è 
		
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }
        #endregion


        #region Variables

        /// <summary>
        /// One value for all instances; it stays "Form1" until FormName is set, and it is the key
        /// LoadGridSettings passes to LoadColumns.
        /// </summary>
        private static string pFormName = "Form1";
        /// <summary>
        /// Cache behind GridRowSumar; outside design mode it is rebuilt on every read, so a value
        /// set through the property lasts only until the next get.
        /// </summary>
        private string pGridRowSumar = "";

        private static bool pDeleteColumns = false;


        /// <summary>
        /// Backing value of NameForGrid; while it is non-null, the FormName setter stores it
        /// instead of the value it is given.
        /// </summary>
        public  string pNameForGrid = null;

        // Premenné  pre GRID nastavenia 
        ArrayList 
            aName = new ArrayList(),
            aStatus = new ArrayList(),
            aFrozen = new ArrayList(),
            aCaption = new ArrayList(),
            aDataProperty = new ArrayList(),
            aDataType = new ArrayList(),
            aDataColor = new ArrayList(),
            aRank = new ArrayList(),
            aCaptionLang = new ArrayList();




        #endregion Variables

        #region Events

        /// <summary>
        /// OnIns, OnDel, OnPast, OnF2, OnPlus, OnMinus, OnRefresh, OnEdit and OnPrint are raised
        /// from gridView_KeyDown; OnColumnChange is also raised on mouse clicks and receives the
        /// current column's header text.
        /// </summary>
        public event OnIns OnIns;
        public event OnDel OnDel;
        public event OnPast OnPast;
        public event OnF2 OnF2;
        public event OnF2 OnF4;
        public event OnColumnChange OnColumnChange;

        /// <summary>
        /// Replaced by the text editing control in EditingControlShowing and set to null again when
        /// that control loses focus.
        /// </summary>
        private System.Windows.Forms.DataGridViewTextBoxEditingControl m_EditingControl = new System.Windows.Forms.DataGridViewTextBoxEditingControl();

        public event Plus OnPlus;
        public event Minus OnMinus;
        public event Refresh OnRefresh;
        public event Edit OnEdit;
        public event Print OnPrint;
        #endregion

        #region constructor

        /// <summary>
        /// InitializeComponent must run first so that components exists for Dispose; the menu items
        /// are created before LoadSumMenuText, which overwrites their built-in texts with
        /// culture-specific resource strings.
        /// </summary>
        public GridView()
		{
			InitializeComponent();
			MyHandlers();
			EPOproperty();

            contextMenuStrip1 = new ContextMenuStrip();
            pEditCollumns = new ToolStripMenuItem();
            pEditVisible = new ToolStripMenuItem();
            pEditFrozen = new ToolStripMenuItem();
            pEditUnfrozen = new ToolStripMenuItem();
            pSeparator = new ToolStripSeparator();
            pSaveXML = new ToolStripMenuItem();
            pSaveXMLExcel = new ToolStripMenuItem();

            contextMenuStrip1.Name = "contextMenuStrip1";
            contextMenuStrip1.Size = new Size(106, 48);
            contextMenuStrip1.Items.AddRange(new ToolStripItem[] {
                pEditCollumns,
                pEditVisible,
                pEditFrozen,
                pEditUnfrozen,
                pSeparator,
                pSaveXML,
                pSaveXMLExcel});
            // The menu is assigned to the grid itself, so it opens on a right-click anywhere in
            // the grid.
            this.ContextMenuStrip = contextMenuStrip1;

            pEditCollumns.Name = "pEditCollumns";
            pEditCollumns.Size = new Size(152, 22);
            pEditCollumns.Text = "Zobrazenie záznamu";
            pEditCollumns.Click += new System.EventHandler(this.pEditCollumns_Click);

            pEditVisible.Name = "pEditVisible";
            pEditVisible.Size = new Size(152, 22);
            pEditVisible.Text = "Editácia stĺpcov a zobrazenia";
            pEditVisible.Click += new System.EventHandler(this.pEditVisible_click);

            pEditFrozen.Name = "pEditFrozen";
            pEditFrozen.Size = new Size(152, 22);
            pEditFrozen.Text = "Ukotvenie stĺpca";
            pEditFrozen.Click += new System.EventHandler(this.pEditFrozen_click);

            pEditUnfrozen.Name = "pEditUnfrozen";
            pEditUnfrozen.Size = new Size(152, 22);
            pEditUnfrozen.Text = "Uvolnenie stĺpca";
            pEditUnfrozen.Click += new System.EventHandler(this.pEditUnfrozen_click);

            pSaveXML.Name = "pSaveXML";
            pSaveXML.Size = new Size(152, 22);
            pSaveXML.Text = "Uložiť XML";
            pSaveXML.Click += new System.EventHandler(this.pSaveXML_click);

            pSaveXMLExcel.Name = "pSaveXMLExcel";
            pSaveXMLExcel.Size = new Size(152, 22);
            pSaveXMLExcel.Text = "Otvoriť údaje v MS Excel";
            pSaveXMLExcel.Click += new System.EventHandler(this.pSaveXMLExcel_click);

            /// #KORZVYP
            LoadSumMenuText();
		}
		#endregion

        /// <summary>
        /// Created again on every LoadSumMenuText call.
        /// </summary>
        private System.Resources.ResourceManager rm;

		#region MyHandlers
		private void MyHandlers()
		{
			this.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.gridView_CellDoubleClick);
			this.ColumnHeaderMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.gridView_ColumnHeaderMouseDoubleClick);
			this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.gridView_KeyDown);
			// With any DataError handler attached, DataGridView no longer shows its default error
			// dialog, so formatting and parsing errors are dropped silently.
			this.DataError += new System.Windows.Forms.DataGridViewDataErrorEventHandler(this.GridView_DataError);
			this.MouseClick += new System.Windows.Forms.MouseEventHandler(this.GridView_Click);
			this.EditingControlShowing += new System.Windows.Forms.DataGridViewEditingControlShowingEventHandler(this.epOgrid1_EditingControlShowing);
			this.CurrentCellChanged += new System.EventHandler(this.epOgrid1_CurrentCellChanged);
		}
		#endregion

        private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
        {
        }

		#region GridView_DataError
		/// <summary>
		/// e.ThrowException keeps its default of false, so the failing value is discarded and no
		/// exception is raised.
		/// </summary>
		private void GridView_DataError(object sender, DataGridViewDataErrorEventArgs e)
		{
            try
            {
            }
            catch
            {
            }
		}
        #endregion

		#region epOgrid1_EditingControlShowing
		/// <summary>
		/// Sets up suggest-append auto-completion for text cells, built from the values already
		/// present in the column being edited.
		/// </summary>
		private void epOgrid1_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
		{
			try
			{
				// An exact type-name comparison: subclasses of the text editing control and other
				// editor types such as combo boxes are skipped.
				if (e.Control.GetType().ToString() == "System.Windows.Forms.DataGridViewTextBoxEditingControl")
				{
					m_EditingControl = (System.Windows.Forms.DataGridViewTextBoxEditingControl)e.Control;
					this.m_EditingControl.TextChanged += new System.EventHandler(this.m_EditingControl_TextChanged);
					m_EditingControl.LostFocus += new System.EventHandler(this.m_EditingControl_LostFocus);
					m_EditingControl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
					m_EditingControl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;

                    // ak je v danom columne hodnota tak ich naplni do autocomlete
                    if (m_EditingControl.Tag == null || Convert.ToInt16(m_EditingControl.Tag) != CurrentCell.ColumnIndex)
                    {
                        // The Tag holds the column index of the last fill. Example: editing column
                        // 3 twice in a row builds the list once; moving to column 5 clears it and
                        // rebuilds it from column 5.
                        m_EditingControl.AutoCompleteCustomSource.Clear();

                        // RowCount covers only data rows here, because EPOproperty turns off the
                        // new-row placeholder.
                        for (int Row = 0; Row <= RowCount - 1; Row++)
                        {
                            // A null cell value throws at ToString; the catch below then ends the
                            // fill early without setting Tag, so the next edit in that column
                            // tries the fill again.
                            string aux = base[CurrentCell.ColumnIndex, Row].Value.ToString();
                            if (aux.Length > 0)
                            {
                                m_EditingControl.AutoCompleteCustomSource.Add(aux);
                            }
                        }

                        // Recorded only after every row was read, so a partial fill is never
                        // treated as complete.
                        m_EditingControl.Tag = CurrentCell.ColumnIndex;
                    }
                }
            }
            catch (Exception)
            {

            }
		}
        #endregion

        private void m_EditingControl_TextChanged(object sender, EventArgs e)
        {
        }

        #region m_EditingControl_LostFocus
        /// <summary>
        /// Drops the reference; EditingControlShowing assigns the control again the next time
        /// editing starts.
        /// </summary>
        private void m_EditingControl_LostFocus(object sender, EventArgs e)
		{
			m_EditingControl = null;
		}
		#endregion

		#region GridView_Click

        /// <summary>
        /// Reports the current cell's column header on every mouse click; with no current cell the
        /// lookup throws and the catch ignores it.
        /// </summary>
        private void GridView_Click(object sender, MouseEventArgs e)
		{
			try
			{
				if (OnColumnChange != null)
				{
					OnColumnChange(sender, Columns[this.CurrentCell.ColumnIndex].HeaderText.ToString());
				}
			}
			catch
			{
			}
		}

		#endregion

        #region EPOproperty
        /// <summary>
        /// Public and called from the constructor; a failure in any setting skips the remaining
        /// ones without an error.
        /// </summary>
        public void EPOproperty()
        {
            try
            {
                // Without the new-row placeholder, loops up to RowCount see only real rows, and
                // CurrentRow is never the empty template row.
                this.AllowUserToAddRows = false;
                AllowUserToDeleteRows = false;
                this.AllowUserToOrderColumns = true;

                this.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells;
                this.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells;
                // Only the EPOBLACK schema gets a black background; every other schema gets
                // Gainsboro.
                if (EPOcolors.ColorSchema != EPOcolors.eColorSchema.EPOBLACK)
                {
                    this.BackgroundColor = System.Drawing.Color.Gainsboro;
                }
                else
                {
                    this.BackgroundColor = System.Drawing.Color.Black;
                }
                this.ForeColor = System.Drawing.Color.Black;
                this.BorderStyle = BorderStyle.None;
                this.Location = new Point(0, 0);
                this.MultiSelect = true;
                this.RowHeadersWidth = 10;
                this.SelectionMode = DataGridViewSelectionMode.FullRowSelect;

                // povoli kopirovanie iba hodnot bez hlavicky gridu
                this.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            }
            catch { }
        }
        #endregion


        /// <summary>
        /// The grid's width minus 20 pixels, for example 480 for a 500-pixel grid.
        /// </summary>
        public int MyWidth
        {
            get
            {
                return (this.Width - 20);
            }

        }

        #region KORZVYP - Load and Save GRID with XML

        public ContextMenuStrip contextMenuStrip1;

        private ToolStripMenuItem pEditCollumns;
        private ToolStripMenuItem pEditVisible;
        private ToolStripMenuItem pEditFrozen;
        private ToolStripMenuItem pEditUnfrozen;
        private ToolStripMenuItem pSaveXML;
        private ToolStripMenuItem pSaveXMLExcel;
        private ToolStripSeparator pSeparator;

        /// <summary>
        /// Resource keys match the item names; ResourceManager.GetString returns null for a missing
        /// key, which leaves that item without text.
        /// </summary>
        private void LoadSumMenuText()
        {
            rm = new ResourceManager("Office.UI.officeUI", typeof(GridView).Assembly);

            pEditCollumns.Text = rm.GetString("pEditCollumns", SharedVariables.Culture);
            pEditVisible.Text = rm.GetString("pEditVisible", SharedVariables.Culture);
            pEditFrozen.Text = rm.GetString("pEditFrozen", SharedVariables.Culture);
            pEditUnfrozen.Text = rm.GetString("pEditUnfrozen", SharedVariables.Culture);
            pSaveXML.Text = rm.GetString("pSaveXML", SharedVariables.Culture);
            pSaveXML.Text = rm.GetString("pSaveXML", SharedVariables.Culture);
            pSaveXMLExcel.Text = rm.GetString("pSaveXMLExcel", SharedVariables.Culture);
        }

        /// <summary>
        /// Empties the cached layout lists so that the next LoadGridSettings reads them from
        /// storage again instead of reusing them.
        /// </summary>
        public void Clear()
        {
            aName.Clear();
            aStatus.Clear();
            aFrozen.Clear();
            aCaption.Clear();
            aDataProperty.Clear();
            aDataType.Clear();
            aDataColor.Clear();
            aRank.Clear();
        }

        /// <summary>
        /// Exports the rows visible through the bound DataView and returns false, after showing the
        /// error, on any failure, including a DataSource that is not a DataView.
        /// </summary>
        private bool SaveXML(string filename)
        {
            try
            {
                DataTable dt;
                // ToTable copies only the rows and order currently exposed by the view, so filters
                // and sorting carry into the file.
                DataView dvData = (DataView)DataSource;
                dt = dvData.ToTable();
                // WriteXml needs a table name: the grid's layout name, NameForGrid when it is set.
                dt.TableName = NameForGrid ?? FormName;

                // Grid columns are matched to table columns by Name: a hidden one is dropped from
                // the copy and a visible one is renamed to its header text; table columns with no
                // matching grid column keep their names.
                for (int i = 0; i <= ColumnCount - 1; i++)
                {
                    // A rename that fails, for example when a header text equals another column's
                    // name, leaves that column unchanged and the loop continues.
                    try
                    {
                        if (dt.Columns.IndexOf(Columns[i].Name) != -1)
                        {
                            if (!Columns[i].Visible)
                            {
                                dt.Columns.Remove(Columns[i].Name);
                            }
                            else
                            {
                                dt.Columns[Columns[i].Name].ColumnName = Columns[i].HeaderText;
                            }
                        }
                    }
                    catch { }
                }
                // Only the copy is changed; the grid's own data source keeps its column names.
                dt.WriteXml(filename);
                return true;
            }
            catch (Exception ex)
            {
                // The message is shown here, so callers only need the boolean result.
                MAIN.UI.MessageBox.Show(ex.Message, msgboxLORVATRO.dlg.exclamation);
                return false;
            }

        }

        /// <summary>
        /// The result of SaveXML is not checked because SaveXML reports its own errors.
        /// </summary>
        private void pSaveXML_click(object sender, System.EventArgs e)
        {
            DialogResult cnfClear;
            SaveFileDialog df = new SaveFileDialog();
            cnfClear = df.ShowDialog();
            if (cnfClear == DialogResult.OK)
            {
                SaveXML(df.FileName);
            }
        }

        /// <summary>
        /// Creates the tmp folder below ApplicationDir when it is missing, exports into it and
        /// opens the file only if the export succeeded.
        /// </summary>
        public void OpenExcel()
        {
            try
            {
                string App = SharedVariables.ApplicationDir + "\\tmp";
                if (!Directory.Exists(App))
                    Directory.CreateDirectory(App);

                // A new GUID per call gives each export its own file name, so repeated exports
                // never overwrite one another.
                string filename = App + "\\" + System.Guid.NewGuid().ToString() + ".xml";
                if (SaveXML(filename))
                {
                    // The program is started by the name "excel"; if it cannot be started, the
                    // exception is shown by the catch below.
                    System.Diagnostics.Process.Start("excel", filename);
                }
            }
            catch (Exception ex)
            {
                MAIN.UI.MessageBox.Show(ex.Message, msgboxLORVATRO.dlg.exclamation);
            }
        } // OpenExcel

        private void pSaveXMLExcel_click(object sender, EventArgs e)
        {
            OpenExcel();
        }

        private void pEditUnfrozen_click(object sender, EventArgs e)
        {
            RemoveFrozenCollumn();
        }

        /// <summary>
        /// DataGridView also freezes every column displayed to the left of the frozen one, so this
        /// pins the current column and everything before it.
        /// </summary>
        private void pEditFrozen_click(object sender, EventArgs e)
        {
            if (CurrentCell != null)
                Columns[CurrentCell.ColumnIndex].Frozen = true;
        }

        /// <summary>
        /// The dialog raises OnVisibleChangedView while it is open, so visibility changes apply at
        /// once; OK only empties the cached lists so that the next load re-reads the layout.
        /// </summary>
        private void pEditVisible_click(object sender, EventArgs e)
        {
            DialogResult cnfClear;
            frmColumns frmColumns = new frmColumns(this, FormName);
            frmColumns.OnVisibleChangedView += new VisibleChangedView(frmColumns_OnVisibleChangedView);
            cnfClear = frmColumns.ShowDialog();

            if (cnfClear == DialogResult.OK)
            {
                Clear();
            }
        }
        private void pEditCollumns_Click(object sender, EventArgs e)
        {
            ShowDetailRow();
        }


        /// <summary>
        /// Column is an index into Columns, not a display position.
        /// </summary>
        private void frmColumns_OnVisibleChangedView(object sender, int Column, bool ColumnState)
        {
            Columns[Column].Visible = ColumnState;
        }

        #endregion

        #region GridRowSumar
        /// <summary>
        /// Outside design mode each read rebuilds the summary from the current row.
        /// </summary>
        public string GridRowSumar
        {
            get
            {
                if (!(this.DesignMode))
                    CreateGridRowSumar();
                return pGridRowSumar;
            }
            set
            {
                pGridRowSumar = value;
            }
        }
        #endregion

        #region NameForGrid
        // Ak nastavime NameForGrid tak zapisujeme nastavenia pod tymto menom
        // inak rozlisujeme podla mena okna
        public string NameForGrid
        {
            get
            {
                return pNameForGrid;
            }
            set
            {
                pNameForGrid = value;
            }
        }
        #endregion

        #region DeleteColumns
        /// <summary>
        /// Backed by a static field, so the value is common to all grids.
        /// </summary>
        public bool DeleteColumns
        {
            get
            {
                return pDeleteColumns;
            }
            set
            {
                pDeleteColumns = value;
            }
        }
        #endregion


        /// <summary>
        /// Returns the lowest column index whose Frozen flag is set, or -1. This is the collection
        /// index, which can differ from the on-screen position after the user reorders columns.
        /// </summary>
        public int FindFrozenCollumn()
        {
            for (int i = 0; i <= ColumnCount - 1; i++)
            {
                if (Columns[i].Frozen)
                {
                    return i;
                }
            }
            return -1;
        }

        /// <summary>
        /// Clears the Frozen flag on every column, not only the first frozen one.
        /// </summary>
        public void RemoveFrozenCollumn()
        {
            for (int i = 0; i <= ColumnCount - 1; i++)
            {
                if (Columns[i].Frozen)
                {
                    Columns[i].Frozen = false;
                }
            }
        }


        #region CreateGridRowSumar

        /// <summary>
        /// Builds "Header:value; " pairs from the current row. Example: visible columns Name "Ann"
        /// and City " Rome " give "Name:Ann; City:Rome; ".
        /// </summary>
        private void CreateGridRowSumar()
        {
            pGridRowSumar = "";
            int PocetStlp = 0;
            try
            {
                for (int i = 0; i <= ColumnCount - 1; i++)
                {
                    // At most six pairs are added; empty and hidden cells are skipped and do not
                    // count toward the six.
                    if (PocetStlp < 6)
                    {
                        if (Columns[i].Visible)
                        {
                            // base[i, row] is the DataGridView indexer for column i and the given
                            // row.
                            if (Columns[i].HeaderText != null && base[i, CurrentRow.Index].Value != null)
                                if (base[i, CurrentRow.Index].Value.ToString().Length > 0)
                                {
                                    pGridRowSumar += Columns[i].HeaderText.ToString() + ":";
                                    pGridRowSumar += base[i, CurrentRow.Index].Value.ToString().Trim() + "; ";
                                    PocetStlp++;
                                }
                        }
                    }
                }
            }
            catch
            {
                // With no current row, CurrentRow is null and the lookup throws, so the summary is
                // empty.
                pGridRowSumar = "";
            }
        }
        #endregion

        #region gridView_KeyDown
        /// <summary>
        /// F9, F5 and F6 are tested separately; F2, F4, Insert, Delete and Ctrl+V form one chain,
        /// so only one of them is handled. The same KeyEventArgs goes to every handler, so a
        /// subscriber can set Handled.
        /// </summary>
        private void gridView_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                // Raised before the key is examined, on every key press, with the header of the
                // column that is current at that moment.
                if (OnColumnChange != null)
                {
                    if (CurrentCell != null)
                        OnColumnChange(sender, Columns[CurrentCell.ColumnIndex].HeaderText.ToString());
                }

                //F9 - hodnota sa zobrazi v dialogu
                if (e.KeyCode == Keys.F9)
                {
                    ShowDetailRow();
                }
                //F5 - refresh
                if (e.KeyCode == Keys.F5)
                {
                    if (OnRefresh != null)
                        OnRefresh(sender, e);
                }
                //F6 - editacia
                if (e.KeyCode == Keys.F6)
                {
                    if (OnEdit != null)
                        OnEdit(sender, e);
                }
                //F2 - zobrazenie zaznamu
                if (e.KeyCode == Keys.F2)
                {
                    if (OnF2 != null)
                    {
                        OnF2(sender, e);
                    }
                }
                //F4 - print
                else if (e.KeyCode == Keys.F4)
                {
                    if (OnPrint != null)
                    {
                        OnPrint(sender, e);
                    }
                }

                //INSERT - novy zaznam
                else if (e.KeyCode == Keys.Insert)
                {
                    // Insert raises OnPlus first and then OnIns; Delete below raises OnMinus and
                    // then OnDel in the same order.
                    if (OnPlus != null)
                    {
                        OnPlus(sender, e);
                    }
                    if (OnIns != null) OnIns(sender, e);
                }
                //DELETE - zmaza zaznam
                else if (e.KeyCode == Keys.Delete)
                {
                    if (OnMinus != null)
                    {
                        OnMinus(sender, e);
                    }
                    if (OnDel != null) OnDel(sender, e);
                }

                else if (e.Modifiers == Keys.Control && e.KeyCode == Keys.V)
                {
                    // Reached only when Control is the sole modifier, so Ctrl+Shift+V does not
                    // match.
                    if (OnPast != null)
                    {
                        OnPast(sender, e);
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors from subscribers are only written to the debug output, not shown to the
                // user.
                System.Diagnostics.Debug.WriteLine(ex.Message);
            }
        }

        #endregion

        #region ShowDetailRow
        /// <summary>
        /// ShowDetailRow - zobrazí dialog so záznamom v gride
        /// </summary>
        public void ShowDetailRow()
        {
            // Does nothing without a current cell. After OK, each row of the dialog's grid names a
            // column of this grid in cell 0 and holds that column's new value in cell 2.
            DialogResult cnfClear;
            if (CurrentCell == null)
                return;
            frmTestGrid frmTestGridInstance = new frmTestGrid(this, CurrentCell.RowIndex);

            cnfClear = frmTestGridInstance.ShowDialog();
            
            GridView RowGrid = frmTestGridInstance.g; 
            if (cnfClear == DialogResult.OK)
            {
                for (int i = 0; i <= RowGrid.Rows.Count - 1; i++)
                {
                    // The != compares object references, so a cell is rewritten whenever the two
                    // values are different objects, even if their contents are equal.
                    if (CurrentRow.Cells[RowGrid.Rows[i].Cells[0].Value.ToString()].Value != RowGrid.Rows[i].Cells[2].Value)
                    {
                        CurrentRow.Cells[RowGrid.Rows[i].Cells[0].Value.ToString()].Value = RowGrid.Rows[i].Cells[2].Value;
                        DataGridViewCellEventArgs ev = new DataGridViewCellEventArgs(
                               CurrentRow.Cells[RowGrid.Rows[i].Cells[0].Value.ToString()].ColumnIndex, CurrentRow.Index);
                        // Raises CellEndEdit for the changed cell, so subscribers react as they
                        // would to a user edit.
                        this.OnCellEndEdit(ev);
                    }
                }
            }
        }
        #endregion


        #region gridView_ColumnHeaderMouseDoubleClick
        /// <summary>
        /// Only a double-click with the middle mouse button opens the caption and format dialog;
        /// other buttons do nothing.
        /// </summary>
        private void gridView_ColumnHeaderMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
        {

            // middle double click upravi caption stlpca a typ formatovania
            if (e.Button == MouseButtons.Middle)
            {
                try
                {
                    // Because FormName is static, the name chosen here becomes the key for every
                    // grid.
                    if (NameForGrid != null)
                    {
                        FormName = NameForGrid;
                    }
                    else
                    {

                        // Starts with the parent's name and takes the names of the 4th through 7th
                        // ancestors in turn, so the furthest non-empty one wins. A missing
                        // ancestor makes a lookup throw; the catch then keeps the last name
                        // assigned.
                        FormName = this.Parent.Name;
                        if (this.Parent.Parent.Parent.Parent.Name != null && this.Parent.Parent.Parent.Parent.Name.Length > 0)
                        {
                            FormName = this.Parent.Parent.Parent.Parent.Name;
                        }
                        if (this.Parent.Parent.Parent.Parent.Parent.Name != null && this.Parent.Parent.Parent.Parent.Parent.Name.Length > 0)
                        {
                            FormName = this.Parent.Parent.Parent.Parent.Parent.Name;
                        }
                        if (this.Parent.Parent.Parent.Parent.Parent.Parent.Name != null && this.Parent.Parent.Parent.Parent.Parent.Parent.Name.Length > 0)
                        {
                            FormName = this.Parent.Parent.Parent.Parent.Parent.Parent.Name;
                        }
                        if (this.Parent.Parent.Parent.Parent.Parent.Parent.Parent.Name != null && this.Parent.Parent.Parent.Parent.Parent.Parent.Parent.Name.Length > 0)
                        {
                            FormName = this.Parent.Parent.Parent.Parent.Parent.Parent.Parent.Name;
                        }
                    }

                    // This exception is also swallowed by the catch below, so the dialog still
                    // opens.
                    if (FormName.Length == 0)
                        throw new Exception("Nebol zistený parent gridu!");

                }
                catch { }

                string s;
                // An empty format is shown in the dialog as "Text".
                if (Columns[e.ColumnIndex].DefaultCellStyle.Format == "")
                {
                    s = "Text";
                }
                else
                {
                    s = Columns[e.ColumnIndex].DefaultCellStyle.Format;
                }



                string HeaderCaption ="";

                try
                {
                    HeaderCaption = this.FindLanguageHeaderText((Hashtable)Columns[e.ColumnIndex].Tag);
                }
                catch { HeaderCaption = ""; }


				// The column's Tag, the per-language caption table set by LoadGridSettings, is
				// passed to the dialog as well.
				frmHeaderCaption frmHeaderCaptionInstance = new frmHeaderCaption(this, Columns[e.ColumnIndex].Name, FormName,
					Columns[e.ColumnIndex].HeaderText, Columns[e.ColumnIndex].DataPropertyName, s,
                    (Hashtable)Columns[e.ColumnIndex].Tag);

				DialogResult cnfClear;
				cnfClear = frmHeaderCaptionInstance.ShowDialog();

				// Only the caption and the format string are applied; the change affects this grid
				// only until LoadGridSettings rebuilds the columns.
				if (cnfClear == DialogResult.OK)
				{
					Columns[e.ColumnIndex].HeaderText = frmHeaderCaptionInstance.ColumnCaption;
					Columns[e.ColumnIndex].DefaultCellStyle.Format = frmHeaderCaptionInstance.comType.Text;                   
				}
            }
        }

        #endregion gridView_ColumnHeaderMouseDoubleClick

        #region gridView_CellDoubleClick
        /// <summary>
        /// Double-clicking a cell in a column named EMAIL, in any letter case, starts the system's
        /// mailto handler with the cell's text.
        /// </summary>
        private void gridView_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            try
            {
                if (Columns[e.ColumnIndex].Name.ToUpper() == "EMAIL")
                {
                    // A header double-click has RowIndex -1 and a null value fails at ToString; in
                    // both cases the catch ignores the click.
                    string mailtoLink = "mailto:" + base[e.ColumnIndex, e.RowIndex].Value.ToString();
                    Process.Start(mailtoLink);
                }
            }
            catch { }
        }
        #endregion


        #region FormName
        /// <summary>
        /// The getter returns the shared static value; the setter ignores its value while
        /// NameForGrid is set.
        /// </summary>
        public string FormName
        {
            get
            {
                return pFormName;
            }
            set
            {
                if (pNameForGrid != null)
                {
                    pFormName = pNameForGrid;
                }
                else
                {
                    pFormName = value;
                }
            }
        }
        #endregion

        #region  NAČÍTANIE GRID NASTAVENÍ 
        /// <summary>
        /// Maps the current culture to a key of the caption table: de-DE to GER, cs-CZ to CZ, pl-PL
        /// to PL, es-ES to ES, ru-RU to RU, and every other culture to ENG. A null table or a
        /// missing key throws, and callers catch that.
        /// </summary>
        private string FindLanguageHeaderText(Hashtable ht)
        {
            string HeaderText;
            if (SharedVariables.Culture.ToString() == "de-DE")
                HeaderText = ht["GER"].ToString();
            else if (SharedVariables.Culture.ToString() == "cs-CZ")
                HeaderText = ht["CZ"].ToString();
            else if (SharedVariables.Culture.ToString() == "pl-PL")
                HeaderText = ht["PL"].ToString();
            else if (SharedVariables.Culture.ToString() == "es-ES")
                HeaderText = ht["ES"].ToString();
            else if (SharedVariables.Culture.ToString() == "ru-RU")
                HeaderText = ht["RU"].ToString();
            else HeaderText = ht["ENG"].ToString();
            return HeaderText;

        }




        /// <summary>
        /// Returns true when a stored layout was found and applied, and false in design mode or
        /// when no layout exists. The non-"save" columns are removed before the design-mode check,
        /// so they are removed in both cases.
        /// </summary>
        public bool LoadGridSettings()
        {
            LoadSumMenuText(); //#KORZVYP

            // Walks the columns by index while removing, so i is stepped back after each removal
            // to revisit the column that slid into slot i. Only columns named with the "save"
            // prefix survive, so every other column is rebuilt from stored settings.
            // (No current cell meanwhile: Mono throws when the column holding it is removed.)
            CurrentCell = null;
            for (int i = 0; i <= Columns.Count - 1; i++)
            {
                if (!Columns[i].Name.StartsWith("save"))
                {
                    Columns.Remove(Columns[i]);
                    i--;
                }
            }
 
            ArrayList aColumns = new ArrayList();

            // Removed columns are not restored in design mode.
            if (this.DesignMode)
            {
                return false;
            }
            else
            {
                // aby pri LoadGridSettings nepresuval scroll z riadku na riadok pretoze to trvalo dlho
                // do nezmeneneho stavu scrollbars nastavilo na konci

                this.ScrollBars = ScrollBars.None;

                #region nacitame nastavenia z podsystemu
                // Reads the layout stored for the current user only when nothing is cached; the
                // lists are filled through the ref arguments.
                if (aName.Count == 0)
                {
                    O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID obDatagridSlave = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID();
                    obDatagridSlave.LoadColumns(pFormName, this.Name, O.STORAGE.CORE.SharedVariables.UserID, ref aName, ref aStatus,
                        ref aFrozen, ref aCaption, ref aDataProperty, ref aDataType, ref aDataColor, ref aRank, ref aCaptionLang);
                }
                #endregion

                #region Ak nenasiel nastavenia pre kartu usera tak naplnime podla Admina
                // The second lookup uses the same name with user id 1 instead of the current user.
                if (aName.Count == 0)
                {
                    O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID obDatagridSlave = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID();
                    obDatagridSlave.LoadColumns(FormName, this.Name, 1, ref aName, ref aStatus,
                        ref aFrozen, ref aCaption, ref aDataProperty, ref aDataType, ref aDataColor, ref aRank, ref aCaptionLang);
                }
                #endregion

                #region Vytvorenie a Naplnenie stlpcov
                // Each list index i describes one stored column across all nine lists.
                if (aName.Count > 0)
                {

                    int savei = 0;
                    // No generated columns while the stored ones are added (Mono generates the data
                    // source's columns when a column is added to a bound grid left without columns).
                    bool generate = AutoGenerateColumns;
                    AutoGenerateColumns = false;

                    if (aName.Count > 0)
                    {
                        // Stores the data property names of the surviving columns by index. Added
                        // columns go to the end, so these indices stay valid for Columns during
                        // the loop below.
                        for (int i = 0; i <= ColumnCount - 1; i++)
                        {
                            aColumns.Add(Columns[i].DataPropertyName);
                        }

                        // Surviving columns lose their headers and get them back only when a
                        // stored entry with the same data property matches them.
                        for (int i = 0; i <= ColumnCount - 1; i++)
                        {
                            Columns[i].HeaderText = "";
                        }

                        // Any exception inside the try leaves the rest of that column's settings
                        // at their defaults, but the column is still matched or added afterwards.
                        for (int i = 0; i <= aName.Count - 1; i++)
                        {
                            DataGridViewTextBoxColumn newColumn = new DataGridViewTextBoxColumn();
                            savei = i;
                            newColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
                            newColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;

                            try
                            {
                                // aDataColor entries are cast to Color, so any non-null entry must
                                // be a Color.
                                if (aDataColor[savei] != null)
                                    newColumn.DefaultCellStyle.BackColor = (System.Drawing.Color)aDataColor[savei];

                                // An empty type or "TEXT" in any case keeps plain left-aligned
                                // text; any other value is used as the format string and
                                // right-aligns the column, for example "N2".
                                if (aDataType[savei].ToString() != "" && aDataType[savei].ToString().ToUpper() != "TEXT")
                                {
                                    newColumn.DefaultCellStyle.Format = aDataType[savei].ToString();
                                    newColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                                }
                                 
                                Hashtable ht = (Hashtable)aCaptionLang[savei];

                                // sk-SK uses the plain caption when it is not empty; every other
                                // culture takes its caption from the language table.
                                if (SharedVariables.Culture.ToString() == "sk-SK")
                                {
                                    if (aCaption[savei].ToString().Length > 0)
                                        newColumn.HeaderText = Convert.ToString(aCaption[savei]);
                                }
                                else
                                    newColumn.HeaderText = FindLanguageHeaderText(ht);

                                if ((aDataProperty.Count > 0) && (aDataProperty[savei].ToString().Length > 0))
                                {
                                    newColumn.DataPropertyName = Convert.ToString(aDataProperty[savei]);
                                }
                                 
                                // The status is converted to a number and then to a bool: 0 hides
                                // the column and any other number shows it.
                                newColumn.Visible = Convert.ToBoolean(Convert.ToInt16(aStatus[savei]));
                                try
                                {
                                    newColumn.Tag = aCaptionLang[savei];
                                }
                                catch
                                {
                                    newColumn.Tag = null;                                    
                                }
                            }
                            catch { }
                            // column sa naplni iba vtedy ak ten column k databinding nie je vzdy to overuje
                            int AddColumn = aColumns.IndexOf(newColumn.DataPropertyName);
                             
                            // Example: a surviving column bound to "ID" sits at index 0, so a
                            // stored entry for "ID" relabels Columns[0], while an entry for "NAME"
                            // finds no match and is appended as a new column named "NAME".
                            if (AddColumn == -1)
                            {
                                newColumn.Name = newColumn.DataPropertyName;
                                this.Columns.Add(newColumn);
                            }
                            else
                            {
                                Columns[AddColumn].HeaderText = newColumn.HeaderText;
                                Columns[AddColumn].Tag = newColumn.Tag;
                            }
                        }
                    }

                    // Restores the caller's AutoGenerateColumns setting; ScrollBars are set to
                    // Both in both exits, whatever they were before the call.
                    AutoGenerateColumns = generate;
                    this.ScrollBars = ScrollBars.Both;
                    return true;
                }
                else
                {
                    this.ScrollBars = ScrollBars.Both;
                    return false;
                }
                #endregion
            }

        }

        #endregion
    }
}
