/*
 * Shows a read-only grid of money rows and tracks the chosen row's ID_MONEY in pID. LoadData
 * fetches a DataTable through iCZB_LIBARY_MONEY.LoadMoney and binds it through TableMoney. Each
 * finished binding then hides every column not in shownColumns. SelectionChanged keeps pID
 * current, so the context-menu detail action downloads the two pictures of that row into temp
 * files and opens frmZbierka2 modally with them.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using RENRERA.STORAGE.CZB;

namespace CM.UI
{
	/// <summary>
	/// The money list of one category (or of the whole table for IdMenu -1): ID is the IdMoney of the chosen row.
	/// With ShowDatabaseControl the list offers the detail window of a row.
	/// </summary>
	public class controlZbierkaZoznam : UserControl
	{
		private DataGridView grid;
		private ContextMenuStrip menu;
		private DataTable pTableMoney;
		private int pID;
		private int pIdMenu;
		private bool pShowDatabaseControl = true;
		/// <summary>
		/// Column names are upper-cased before the lookup, so a column named "id_money" still
		/// counts as ID_MONEY; any other column is hidden.
		/// </summary>
		private static readonly string[] shownColumns = { "ID_MONEY", "NOMINAL", "COUNTRY", "VALID", "QUALITY", "COUNT_MONEY", "AKTUAL_PRICE", "PURCHASE_PRICE", "NOTE1" };

		public controlZbierkaZoznam()
		{
			grid = new DataGridView();
			grid.Dock = DockStyle.Fill;
			grid.ReadOnly = true;
			grid.AllowUserToAddRows = false;
			grid.AllowUserToDeleteRows = false;
			grid.MultiSelect = false;
			grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
			grid.RowHeadersVisible = false;
			grid.Name = "grid";
			// Keeps pID equal to the current row's ID_MONEY, which detail_Click relies on.
			grid.SelectionChanged += new EventHandler(grid_SelectionChanged);
			grid.DataBindingComplete += new DataGridViewBindingCompleteEventHandler(grid_DataBindingComplete);
			menu = new ContextMenuStrip();
			System.Resources.ResourceManager rm = new System.Resources.ResourceManager("CM.UI.cmUI", typeof(controlZbierkaZoznam).Assembly);
			// The item caption comes from the "CM.UI.cmUI" resources in the shared culture.
			menu.Items.Add(rm.GetString("zobraziťDetailToolStripMenuItem", MAIN.VAR.SharedVariables.Culture), null, new EventHandler(detail_Click));
			grid.ContextMenuStrip = menu;
			Controls.Add(grid);
		}

		/// <summary>IdMoney of the selected row; setting it selects that row.</summary>
		public int ID
		{
			get { return pID; }
			set
			{
				// pID is stored even when no row matches, so ID can hold a value that is not shown
				// in the grid.
				pID = value;
				// Every row with a matching ID_MONEY is selected, and the last match becomes the
				// current cell; setting CurrentCell also raises SelectionChanged.
				foreach (DataGridViewRow r in grid.Rows)
					if (Convert.ToInt32(r.Cells["ID_MONEY"].Value) == value) { r.Selected = true; grid.CurrentCell = r.Cells["ID_MONEY"]; }
			}
		}

		public int IdMenu
		{
			get { return pIdMenu; }
			set { pIdMenu = value; }
		}

		public bool ShowDatabaseControl
		{
			get { return pShowDatabaseControl; }
			// The menu object is kept, so setting true again restores the same menu.
			set { pShowDatabaseControl = value; grid.ContextMenuStrip = value ? menu : null; }
		}

		public DataTable TableMoney
		{
			get { return pTableMoney; }
			// Setting DataSource raises DataBindingComplete, which applies the column filter.
			set { pTableMoney = value; grid.DataSource = value; }
		}

		/// <summary>Loads the money rows of the category IdMenu (all rows for -1) through iCZB_LIBARY_MONEY.LoadMoney.</summary>
		public void LoadData(int IdMenu, bool ShowBlank)
		{
			// The parameter shadows the property, so the field is written directly.
			pIdMenu = IdMenu;
			iCZB_LIBARY_MONEY money = new iCZB_LIBARY_MONEY();
			TableMoney = money.LoadMoney(IdMenu, ShowBlank);
		}

		private void grid_DataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
		{
			foreach (DataGridViewColumn c in grid.Columns)
				c.Visible = Array.IndexOf(shownColumns, c.Name.ToUpper()) >= 0;
		}

		private void grid_SelectionChanged(object sender, EventArgs e)
		{
			// The column check lets SelectionChanged fire on an unbound grid or a table without
			// ID_MONEY without throwing.
			if (grid.CurrentRow != null && grid.Columns.Contains("ID_MONEY"))
				pID = Convert.ToInt32(grid.CurrentRow.Cells["ID_MONEY"].Value);
		}

		private void detail_Click(object sender, EventArgs e)
		{
			if (grid.CurrentRow == null) return;
			iCZB_LIBARY_MONEY money = new iCZB_LIBARY_MONEY();
			string tmp = System.IO.Path.GetTempPath();
			// For pID 42 the files are "zb42_1.bmp" and "zb42_2.bmp" in the temp folder, taken
			// from RESOURCE_FILE1 and RESOURCE_FILE2.
			Image img1 = money.DownloadFile(System.IO.Path.Combine(tmp, "zb" + pID + "_1.bmp"), pID, "RESOURCE_FILE1");
			Image img2 = money.DownloadFile(System.IO.Path.Combine(tmp, "zb" + pID + "_2.bmp"), pID, "RESOURCE_FILE2");
			// ShowDialog blocks until the detail form is closed.
			new frmZbierka2(pID, img1, img2).ShowDialog();
		}
	}
}
