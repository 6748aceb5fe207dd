/*
 * Lists payment-method rows in a grid bound to the default view of the table from
 * CC_SPOSOB_PLATBA.SELECTDATA. LoadData fills the grid, gives controlF1 the table and grid for
 * filtering and counts, and moves to the last row; it runs on Load, on refresh and after every
 * add. Each change of current cell stores that row's ID in pID, and both the edit save and the
 * delete build their CC_SPOSOB_PLATBA from pID.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;

using O.STORAGE.CODEBOOK.CC;

using MAIN.VAR;
using MAIN.UI;

namespace Office.UI
{
  public partial class controlC_SPOSOB_PLATBA : UserControl
  {
    DataTable myTable;
    DataView myView;
    /// <summary>
    /// ID of the grid's current row; it stays 0 until a current row has been read.
    /// </summary>
    int pID;
    
    public controlC_SPOSOB_PLATBA()
    {
      InitializeComponent();
    }


    public void LoadData()
    {
      // Skips database access while the control is hosted in the designer.
      if (!this.DesignMode)
      {
        try
        {
          CC_SPOSOB_PLATBA cc = new CC_SPOSOB_PLATBA();
          myTable = cc.SELECTDATA();
          myView = myTable.DefaultView;
          epOgrid1.DataSource = myView;

          controlF1.myTable = myTable;
          controlF1.myGrid = epOgrid1;

          // With no rows the index is -1, so this throws and the empty catch also skips the total
          // count on the next lines.
          epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
          epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;
          controlF1.controlPocetZaznamov1.Celkom = myView.Count;
        }
        catch
        {
        }
        // nastavenie focusu na posledny zaznam
        try
        {
          // Setting CurrentCell raises CurrentCellChanged, so pID becomes the last row's ID.
          epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
          epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;
          epOgrid1.CurrentCell = epOgrid1.Rows[epOgrid1.Rows.Count - 1].Cells["N_SPOSOB_PLATBA"];

        }
        catch (Exception er)
        {
          MAIN.UI.MessageBox.Show(er.Message, msgboxLORVATRO.dlg.Error);
        }
        // Grid settings are read under this control's Name, after the columns are bound.
        epOgrid1.FormName = this.Name;
        epOgrid1.LoadGridSettings();
      }
    }

    private void epOgrid1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
    {

      // Only an edit to N_SPOSOB_PLATBA or POZN sets a value; edits to other columns assign
      // nothing.
      CC_SPOSOB_PLATBA cc = new CC_SPOSOB_PLATBA(pID.ToString());
      cc.FLUSH = true;
      if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "N_SPOSOB_PLATBA")
      {
        cc.N_SPOSOB_PLATBA = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
      }
      else
        if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "POZN")
        {
          cc.POZN = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
        }

    }

    private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
    {
      try
      {
        // The row index is zero-based, so the first row shows as 1.
        controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;
        // pID takes the ID of the current grid row and is the key that the CellEndEdit save and
        // DelRecord use.
        pID = Convert.ToInt32((epOgrid1)["ID_SPOSOB_PLATBA", epOgrid1.CurrentRow.Index].Value);
      }
      catch
      {
      }
    }

    private void controlC_SPOSOB_PLATBA_Load(object sender, EventArgs e)
    {
      LoadData();
    }

    private void controlF1_OnFindChanged(object sender, string e)
    {
      // The filter string is used as-is as a DataView RowFilter expression, and the total then
      // counts only the matching rows.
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

    private void AddRecord()
    {
      CC_SPOSOB_PLATBA cc = new CC_SPOSOB_PLATBA();
      // The new ID is one above the current maximum, for example 7 gives 8. LoadData then reloads
      // and selects that row at the end.
      cc.ID_SPOSOB_PLATBA = (cc.maxID_SPOSOB_PLATBA + 1);
      cc.ADD();

      LoadData();

    }

    private void DelRecord()
    {
      // Calls the handler directly so that pID matches the current row before the delete.
      epOgrid1_CurrentCellChanged(null, null);
      if (epOgrid1.CurrentRow == null)
        return;
      DialogResult result = MAIN.UI.MessageBox.Show("Chcete zmazať záznam?", msgboxLORVATRO.dlg.question);
      // Cancel and No both leave the record in place. Only another answer deletes it.
      if (result == DialogResult.Cancel)
      { }
      else
      {
        if (result == DialogResult.No)
          return;

        CC_SPOSOB_PLATBA cc = new CC_SPOSOB_PLATBA(System.Convert.ToString(pID)); 
        if (cc.DELETE())
        {
          // The grid row is removed only when DELETE returns true.
          epOgrid1.Rows.RemoveAt(epOgrid1.CurrentRow.Index);
        }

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

    private void zmenaStĺpcovToolStripMenuItem_Click(object sender, EventArgs e)
    {
      frmColumns frm = new frmColumns(epOgrid1, this.Name);
      frm.OnVisibleChangedView += new VisibleChangedView(frmColumns_OnVisibleChangedView);
      DialogResult result = frm.ShowDialog();
    }
    void frmColumns_OnVisibleChangedView(object sender, int Column, bool ColumnState)
    {
      // Column is an index into the grid's Columns collection.
      epOgrid1.Columns[Column].Visible = ColumnState;
    }

    private void epOgrid1_OnColumnChange(object sender, string e)
    {
      controlF1.DefaultValue = e;
    }
    

  }
}
