/*
 * Builds a check-box list of a grid's columns, lets the user show or hide each one, and stores the
 * resulting layout for the current user. The constructor walks the grid's columns once and, for
 * each listed column, adds a tree node and a CTreeNode snapshot at the same position. Ticking a
 * node raises OnVisibleChangedView with that column's grid index, so listeners can apply the
 * change live. Save then writes one storage row per listed node, updating the row found for that
 * column or adding a new one. The second form only displays a text it is given.
 */
namespace Office.UI
{

  using System;
  using System.Collections.Generic;
  using System.Windows.Forms;
  using MAIN.UI;
  using System.Collections;
  using O.STORAGE.CORE;
  using SharedVariables = O.STORAGE.CORE.SharedVariables;
  using CCORE = O.STORAGE.CORE.CCORE;

  /// <summary>
  /// Must be built through the constructor below, which fills the tree and the snapshot list that
  /// Save and the check handler depend on.
  /// </summary>
  public class frmColumns : frmUI
  {
    private System.ComponentModel.IContainer components = null;

    /// <summary>
    /// dg must not be null; its NameForGrid, columns and Name are all read here or later by Save.
    /// </summary>
    public frmColumns(GridView dg, string FormName)
    {

      InitializeComponent();

      pdg = dg;

      TreeNode tnX;

      CTreeNode nodeX;
      // A grid name takes precedence over the form name passed in, and it becomes the key the
      // layout is saved under.
      if (dg.NameForGrid != null)
      {
        pFormName = dg.NameForGrid;
      }
      else
      {
        pFormName = FormName;
      }
      // Clears the placeholder nodes the designer adds before the real columns are listed.
      treeViewColumns.Nodes.Clear();

      for (int i = 0; i <= dg.ColumnCount - 1; i++)
      {

        // A column whose tooltip text reads "false" in any letter case is left out of the list, so
        // the user can neither show nor hide it here.
        if (dg.Columns[i].ToolTipText.ToUpper() != "FALSE")
        {
          nodeX = new CTreeNode();
          // The column's Name is the key Save uses, together with form, grid and user, to find
          // this column's stored row.
          nodeX.NameX = dg.Columns[i].Name;
          nodeX.TextX = dg.Columns[i].HeaderText;
          nodeX.Visible = dg.Columns[i].Visible;
          nodeX.Frozen = dg.Columns[i].Frozen;
          // DisplayIndex is the on-screen position, which can differ from the Index kept in the
          // node's tag.
          nodeX.Order = dg.Columns[i].DisplayIndex;
          nodeX.DataProperty = dg.Columns[i].DataPropertyName;
          tnX = new TreeNode();
          
          // A column with a blank header is listed by its data property name, so no check box
          // appears without a label.
          if (dg.Columns[i].HeaderText.Trim().Length == 0)
          {
            tnX.Text = dg.Columns[i].DataPropertyName;
          }
          else
          {
            tnX.Text = dg.Columns[i].HeaderText;
          }
          tnX.Checked = dg.Columns[i].Visible;
          // The tag holds the column's index in the grid, which the AfterCheck handler passes on
          // to identify the column.
          tnX.Tag = dg.Columns[i].Index;
          treeViewColumns.Nodes.Add(tnX);
          pNodeXList.Add(nodeX);
        }

      }

      // Captions are loaded for the shared culture and replace the designer's default texts set in
      // InitializeComponent.
      rm = new System.Resources.ResourceManager("Office.UI.officeUI", typeof(frmColumns).Assembly);

      lblFormName.Text = rm.GetString("lblFormName", MAIN.VAR.SharedVariables.Culture);
      lblOdznacit.Text = rm.GetString("lblOdznacit", MAIN.VAR.SharedVariables.Culture);
      lblOznacit.Text = rm.GetString("lblOznacit", MAIN.VAR.SharedVariables.Culture);
      btnCancel.Caption = rm.GetString("btnCancel", MAIN.VAR.SharedVariables.Culture);
      btnSave.Caption = rm.GetString("btnSave", MAIN.VAR.SharedVariables.Culture);
      this.Text = rm.GetString("frmColumns", MAIN.VAR.SharedVariables.Culture);
    }

    /// <summary>
    /// Handlers get the tree view as sender, the column's grid index as a short, and the node's new
    /// checked state.
    /// </summary>
    public event VisibleChangedView OnVisibleChangedView;

    /// <summary>
    /// Holds one CTreeNode per listed column, in the same order as the tree nodes.
    /// </summary>
    ArrayList pNodeXList = new ArrayList();
    /// <summary>
    /// Its Name is part of every storage key written by Save.
    /// </summary>
    public DataGridView pdg;
    /// <summary>
    /// Key under which Save stores the layout; set once in the constructor.
    /// </summary>
    string pFormName;
    System.Resources.ResourceManager rm;

    /// <summary>
    /// Saves every listed column before the window closes with OK.
    /// </summary>
    private void btnSave_myClick(object sender, EventArgs e)
    {
      Save();
      // Both this handler and Cancel set OK, so the dialog result alone does not show whether Save
      // ran.
      DialogResult = DialogResult.OK;
      Close();
    }

    private void treeViewColumns_AfterCheck(object sender, TreeViewEventArgs e)
    {
      if (OnVisibleChangedView != null)
      {
        // Raised on every check change, including each node set by the tick-all and clear-all
        // links, so listeners receive one call per column.
        OnVisibleChangedView(sender, Convert.ToInt16(e.Node.Tag), e.Node.Checked);
      }
    }

    /// <summary>
    /// Internal, so other code in this assembly can store the current check states without the Save
    /// button.
    /// </summary>
    internal void Save()
    {
      // This first object serves only the FindColumn call for the first column; later lookups run
      // on the object built for the previous column.
      O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID obj = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID();

      CTreeNode nodeZOZ;
      for (int i = 0; i <= treeViewColumns.Nodes.Count - 1; i++)
      {
        // Node i in the tree and entry i in pNodeXList describe the same column, because the
        // constructor adds both in the same iteration; removing or reordering tree nodes without
        // the list breaks this pairing.
        nodeZOZ = (CTreeNode)pNodeXList[i];
        // Looks up the stored row for this form, grid, user and column name; a result above zero
        // is its ID and the row is updated, otherwise a new row is added.
        Int32 num = obj.FindColumn(pFormName, pdg.Name, SharedVariables.UserID, nodeZOZ.NameX);
        // A new object per column keeps fields loaded for the previous column out of this one;
        // only the row filled or numbered below is written.
        obj = new CCORE.iCMETA_OBJECT_DATAGRID();
        if (num > 0)
        {
          obj.ID_META_DATAGRID = num;
          obj.FILL();
        }
        else
        {
          // A new row takes the next ID after the current maximum.
          obj.ID_META_DATAGRID = obj.maxID_META_DATAGRID + 1;
        }
        obj.NAMEGRIDCOLUMN = nodeZOZ.NameX;
        
        // Only the header-text field for the current culture is written, so the text stored for
        // the other language stays as it was.
        if (MAIN.VAR.SharedVariables.Culture.ToString() == "sk-SK") {
          obj.METAHEADERTEXT = nodeZOZ.TextX;
        }
        else
        {
          obj.METAHEADERTEXT_ENG = nodeZOZ.TextX;
        }
        obj.NAMEFORM = pFormName;
        // A checked node is stored as status 1 and an unchecked node as 0.
        obj.COLSTATUS = Convert.ToInt16(treeViewColumns.Nodes[i].Checked);
        obj.NAMEDATAGRID = pdg.Name;
        obj.ID_PERSON = O.STORAGE.CORE.SharedVariables.UserID;
        // Order and frozen state come from the grid as it was when this window opened; only
        // visibility comes from the check boxes.
        obj.COLORDER = nodeZOZ.Order;
        // Convert.ToInt16 turns true into 1 and false into 0.
        obj.COLFROZEN = Convert.ToInt16(nodeZOZ.Frozen);
        obj.METADATAPROPERTYNAME = nodeZOZ.DataProperty;
        if (num > 0)
        {
          obj.UPDATE();
        }
        else
        {
          obj.ADD();
        }
      }
    }

    private void treeViewColumns_AfterSelect(object sender, TreeViewEventArgs e)
    {
    }

    private void frmColumns_Load(object sender, EventArgs e)
    {
      // Load runs after the constructor, so this text replaces the localized caption set there;
      // the form's name is shown after a fixed English prefix.
      lblFormName.Text = "Form name: " + pFormName;
       // The tree takes the shared control colours rather than the grey set by the designer.
       treeViewColumns.BackColor = MAIN.UI.EPOcolors.backColorControls;
      treeViewColumns.ForeColor = MAIN.UI.EPOcolors.foreColorControls;
    }

    private void frmColumns_FormClosing(object sender, FormClosingEventArgs e)
    {

    }

    /// <summary>
    /// Closes without saving; any check changes already raised through the event stay in effect.
    /// </summary>
    private void btnCancel_myClick(object sender, EventArgs e)
    {
      DialogResult = DialogResult.OK;
      this.Close();

    }

    /// <summary>
    /// Unticks every listed node; the grid changes only through the event listeners, and nothing is
    /// stored until Save.
    /// </summary>
    private void lblOdznacit_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
    {
      for (int i = 0; i <= treeViewColumns.Nodes.Count - 1; i++)
      {
        treeViewColumns.Nodes[i].Checked = false;
      }
    }

    /// <summary>
    /// Ticks every listed node, with the same effect through the event as ticking each one by hand.
    /// </summary>
    private void lblOznacit_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
    {
      for (int i = 0; i <= treeViewColumns.Nodes.Count - 1; i++)
      {
        treeViewColumns.Nodes[i].Checked = true;
      }
    }

    /// <summary>
    /// Disposes the designer's component container when it exists, then lets the base form release
    /// its own resources.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
      if (disposing && components != null)
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    /// <summary>
    /// Lays out the controls and wires their events; the three sample nodes added here are removed
    /// by the constructor before the columns are listed.
    /// </summary>
    private void InitializeComponent()
    {
      System.Windows.Forms.TreeNode treeNode1 = new System.Windows.Forms.TreeNode("Node0");
      System.Windows.Forms.TreeNode treeNode2 = new System.Windows.Forms.TreeNode("Node1");
      System.Windows.Forms.TreeNode treeNode3 = new System.Windows.Forms.TreeNode("Node2");
        this.btnSave = new MAIN.UI.EPObutton();
        this.treeViewColumns = new System.Windows.Forms.TreeView();
        this.btnCancel = new MAIN.UI.EPObutton();
        this.lblOdznacit = new System.Windows.Forms.LinkLabel();
        this.lblOznacit = new System.Windows.Forms.LinkLabel();
        this.lblFormName = new System.Windows.Forms.Label();
        this.SuspendLayout();
        // btnSave
        this.btnSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.btnSave.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.btnSave.Caption = "Uložiť";
        this.btnSave.Color = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
        this.btnSave.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        this.btnSave.Image = null;
        this.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnSave.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnSave.Info = null;
        this.btnSave.Location = new System.Drawing.Point(137, 352);
        this.btnSave.Name = "btnSave";
        this.btnSave.Ratio = 25;
        this.btnSave.RectangleTextBox = false;
        this.btnSave.Size = new System.Drawing.Size(60, 23);
        this.btnSave.TabIndex = 15;
        this.btnSave.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnSave.UseBackColorSame = false;
        this.btnSave.UseRectangle = true;
        this.btnSave.useResolution = false;
        this.btnSave.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnSave_myClick);
        // treeViewColumns
        this.treeViewColumns.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                    | System.Windows.Forms.AnchorStyles.Left)
                    | System.Windows.Forms.AnchorStyles.Right)));
        this.treeViewColumns.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.treeViewColumns.BorderStyle = System.Windows.Forms.BorderStyle.None;
        this.treeViewColumns.CheckBoxes = true;
        this.treeViewColumns.Location = new System.Drawing.Point(6, 44);
        this.treeViewColumns.Name = "treeViewColumns";
        treeNode1.Name = "Node0";
        treeNode1.Text = "Node0";
        treeNode2.Name = "Node1";
        treeNode2.Text = "Node1";
        treeNode3.Name = "Node2";
        treeNode3.Text = "Node2";
        this.treeViewColumns.Nodes.AddRange(new System.Windows.Forms.TreeNode[] {
            treeNode1,
            treeNode2,
            treeNode3});
        this.treeViewColumns.ShowLines = false;
        this.treeViewColumns.ShowPlusMinus = false;
        this.treeViewColumns.Size = new System.Drawing.Size(254, 260);
        this.treeViewColumns.TabIndex = 16;
        this.treeViewColumns.AfterCheck += new System.Windows.Forms.TreeViewEventHandler(this.treeViewColumns_AfterCheck);
        this.treeViewColumns.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeViewColumns_AfterSelect);
        // btnCancel
        this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.btnCancel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.btnCancel.Caption = "Zavrieť";
        this.btnCancel.Color = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
        this.btnCancel.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        this.btnCancel.Image = null;
        this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnCancel.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnCancel.Info = null;
        this.btnCancel.Location = new System.Drawing.Point(72, 352);
        this.btnCancel.Name = "btnCancel";
        this.btnCancel.Ratio = 25;
        this.btnCancel.RectangleTextBox = false;
        this.btnCancel.Size = new System.Drawing.Size(60, 23);
        this.btnCancel.TabIndex = 17;
        this.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnCancel.UseBackColorSame = false;
        this.btnCancel.UseRectangle = true;
        this.btnCancel.useResolution = false;
        this.btnCancel.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnCancel_myClick);
        // lblOdznacit
        this.lblOdznacit.AutoSize = true;
        this.lblOdznacit.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.lblOdznacit.Location = new System.Drawing.Point(11, 307);
        this.lblOdznacit.Name = "lblOdznacit";
        this.lblOdznacit.Size = new System.Drawing.Size(85, 13);
        this.lblOdznacit.TabIndex = 18;
        this.lblOdznacit.TabStop = true;
        this.lblOdznacit.Text = "Odznačiť všetko";
        this.lblOdznacit.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lblOdznacit_LinkClicked);
        // lblOznacit
        this.lblOznacit.AutoSize = true;
        this.lblOznacit.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.lblOznacit.Location = new System.Drawing.Point(11, 326);
        this.lblOznacit.Name = "lblOznacit";
        this.lblOznacit.Size = new System.Drawing.Size(79, 13);
        this.lblOznacit.TabIndex = 19;
        this.lblOznacit.TabStop = true;
        this.lblOznacit.Text = "Označiť všetko";
        this.lblOznacit.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lblOznacit_LinkClicked);
        // lblFormName
        this.lblFormName.AutoSize = true;
        this.lblFormName.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.lblFormName.Location = new System.Drawing.Point(10, 27);
        this.lblFormName.Name = "lblFormName";
        this.lblFormName.Size = new System.Drawing.Size(83, 13);
        this.lblFormName.TabIndex = 20;
        this.lblFormName.Text = "Meno formuláru:";
        // frmColumns
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.Caption = "Zoznam stĺpcov";
        this.ClientSize = new System.Drawing.Size(267, 380);
        this.Controls.Add(this.lblFormName);
        this.Controls.Add(this.lblOznacit);
        this.Controls.Add(this.lblOdznacit);
        this.Controls.Add(this.btnCancel);
        this.Controls.Add(this.treeViewColumns);
        this.Controls.Add(this.btnSave);
        this.Name = "frmColumns";
        this.Ratio = 4;
        this.Text = "Zoznam stĺpcov";
        this.Load += new System.EventHandler(this.frmColumns_Load);
        this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmColumns_FormClosing);
        this.Controls.SetChildIndex(this.btnSave, 0);
        this.Controls.SetChildIndex(this.treeViewColumns, 0);
        this.Controls.SetChildIndex(this.btnCancel, 0);
        this.Controls.SetChildIndex(this.lblOdznacit, 0);
        this.Controls.SetChildIndex(this.lblOznacit, 0);
        this.Controls.SetChildIndex(this.lblFormName, 0);
        this.ResumeLayout(false);
        this.PerformLayout();
    }

        private MAIN.UI.EPObutton btnSave;
        private System.Windows.Forms.TreeView treeViewColumns;
        private MAIN.UI.EPObutton btnCancel;
        private System.Windows.Forms.LinkLabel lblOdznacit;
        private System.Windows.Forms.LinkLabel lblOznacit;
        private System.Windows.Forms.Label lblFormName;
  }
  /// <summary>
  /// Snapshot of one column's settings taken when the window opens; Save reads name, header, order,
  /// frozen state and data property from it, but takes visibility from the tree node's check box
  /// instead.
  /// </summary>
  class CTreeNode
  {


    private string pTextX;
    private string pNameX;
    private bool pVisible;
    private int pOrder;
    private bool pFrozen;
    private string pDataProperty;

    public string DataProperty
    {
      get
      {
        return pDataProperty;
      }
      set
      {
        pDataProperty = value;
      }
    }

    public bool Frozen
    {
      get
      {
        return pFrozen;
      }
      set
      {
        pFrozen = value;
      }
    }

    public string TextX
    {
      get
      {
        return pTextX;
      }
      set
      {
        pTextX = value;
      }
    }

    public string NameX
    {
      get
      {
        return pNameX;
      }
      set
      {
        pNameX = value;
      }
    }

    public bool Visible
    {
      get
      {
        return pVisible;
      }
      set
      {
        pVisible = value;
      }
    }

    public int Order
    {
      get
      {
        return pOrder;
      }
      set
      {
        pOrder = value;
      }
    }
  }
  /// <summary>
  /// Shows the given text of the displayed columns in a multi-line box kept above other windows.
  /// </summary>
  public class frmZoznamStlpcov : frmUI
  {
    private System.Windows.Forms.Label label1;
    private MAIN.UI.EPObutton btnCancel;
    private System.Windows.Forms.TextBox txtZobrazene;
    private System.ComponentModel.IContainer components = null;

    /// <summary>
    /// The text is shown exactly as passed; the box can be edited, but nothing reads the edited
    /// text back.
    /// </summary>
    public frmZoznamStlpcov(string Zobrazene)
    {
      InitializeComponent();
      txtZobrazene.Text = Zobrazene;
    }

    /// <summary>
    /// Closes the window without setting a dialog result.
    /// </summary>
    private void btnCancel_myClick(object sender, EventArgs e)
    {
      this.Close();
    }

    private void frmZoznamStlpcov_Load(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// Same disposal pattern as in frmColumns: the component container first, then the base form.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
      if (disposing && components != null)
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        this.label1 = new System.Windows.Forms.Label();
        this.btnCancel = new MAIN.UI.EPObutton();
        this.txtZobrazene = new System.Windows.Forms.TextBox();
        this.SuspendLayout();
        // label1
        this.label1.AutoSize = true;
        this.label1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.label1.Location = new System.Drawing.Point(9, 27);
        this.label1.Name = "label1";
        this.label1.Size = new System.Drawing.Size(90, 13);
        this.label1.TabIndex = 15;
        this.label1.Text = "Zobrazené stĺpce";
        // btnCancel
        this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.btnCancel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.btnCancel.Caption = "Zavrieť";
        this.btnCancel.Color = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
        this.btnCancel.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
        this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        this.btnCancel.Image = null;
        this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnCancel.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnCancel.Info = null;
        this.btnCancel.Location = new System.Drawing.Point(161, 388);
        this.btnCancel.Name = "btnCancel";
        this.btnCancel.Ratio = 25;
        this.btnCancel.RectangleTextBox = false;
        this.btnCancel.Size = new System.Drawing.Size(62, 23);
        this.btnCancel.TabIndex = 22;
        this.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnCancel.UseBackColorSame = false;
        this.btnCancel.UseRectangle = true;
        this.btnCancel.useResolution = false;
        this.btnCancel.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnCancel_myClick);
        // txtZobrazene
        this.txtZobrazene.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                    | System.Windows.Forms.AnchorStyles.Left)
                    | System.Windows.Forms.AnchorStyles.Right)));
        this.txtZobrazene.BorderStyle = System.Windows.Forms.BorderStyle.None;
        this.txtZobrazene.Location = new System.Drawing.Point(6, 43);
        this.txtZobrazene.Multiline = true;
        this.txtZobrazene.Name = "txtZobrazene";
        this.txtZobrazene.ScrollBars = System.Windows.Forms.ScrollBars.Both;
        this.txtZobrazene.Size = new System.Drawing.Size(373, 339);
        this.txtZobrazene.TabIndex = 25;
        // frmZoznamStlpcov
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.Caption = "Zoznam stĺpcov";
        this.ClientSize = new System.Drawing.Size(386, 415);
        this.Controls.Add(this.txtZobrazene);
        this.Controls.Add(this.btnCancel);
        this.Controls.Add(this.label1);
        this.Name = "frmZoznamStlpcov";
        this.Text = "Zoznam stĺpcov";
        this.TopMost = true;
        this.Load += new System.EventHandler(this.frmZoznamStlpcov_Load);
        this.Controls.SetChildIndex(this.label1, 0);
        this.Controls.SetChildIndex(this.btnCancel, 0);
        this.Controls.SetChildIndex(this.txtZobrazene, 0);
        this.ResumeLayout(false);
        this.PerformLayout();
    }
  }

}
