namespace Office.UI
{
  partial class controlC_SPOSOB_PLATBA
  {
    /// <summary> 
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.IContainer components = null;

    /// <summary> 
    /// Clean up any resources being used.
    /// </summary>
    /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    protected override void Dispose(bool disposing)
    {
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #region Component Designer generated code

    /// <summary> 
    /// Required method for Designer support - do not modify 
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle8 = new System.Windows.Forms.DataGridViewCellStyle();
      System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle9 = new System.Windows.Forms.DataGridViewCellStyle();
      System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle10 = new System.Windows.Forms.DataGridViewCellStyle();
      System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle11 = new System.Windows.Forms.DataGridViewCellStyle();
      this.controlDatabase1 = new controlDatabase();
      this.controlF1 = new controlF();
      this.epOgrid1 = new GridView();
      this.ID_SPOSOB_PLATBA = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.N_SPOSOB_PLATBA = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.POZN1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.POZN2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.POZN3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.POZN4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.POZN = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.ZRUS = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.STAMP_TIME = new System.Windows.Forms.DataGridViewTextBoxColumn();
      this.STAMP_USER = new System.Windows.Forms.DataGridViewTextBoxColumn();
      ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).BeginInit();
      this.SuspendLayout();
      // 
      // controlDatabase1
      // 
      this.controlDatabase1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
      this.controlDatabase1.Location = new System.Drawing.Point(4, 1);
      this.controlDatabase1.Name = "controlDatabase1";
      this.controlDatabase1.ShowEdit = true;
      this.controlDatabase1.ShowMinus = true;
      this.controlDatabase1.ShowPlus = true;
      this.controlDatabase1.ShowPrint = true;
      this.controlDatabase1.ShowRefresh = true;
      this.controlDatabase1.Size = new System.Drawing.Size(192, 30);
      this.controlDatabase1.TabIndex = 42;
      this.controlDatabase1.OnRefresh += new Refresh(this.controlDatabase1_OnRefresh);
      this.controlDatabase1.OnMinus += new Minus(this.controlDatabase1_OnMinus);
      this.controlDatabase1.OnPlus += new Plus(this.controlDatabase1_OnPlus);
      // 
      // controlF1
      // 
      this.controlF1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
      this.controlF1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
      this.controlF1.Condition = null;
      this.controlF1.DefaultValue = "Titul";
      this.controlF1.DisplayMember = null;
      this.controlF1.Location = new System.Drawing.Point(6, 340);
      this.controlF1.myGrid = null;
      this.controlF1.myTable = null;
      this.controlF1.Name = "controlF1";
      this.controlF1.ShowButtons = false;
      this.controlF1.ShowCount = true;
      this.controlF1.Size = new System.Drawing.Size(510, 30);
      this.controlF1.TabIndex = 41;
      this.controlF1.ValueMember = null;
      this.controlF1.OnFindChanged += new FindChanged(this.controlF1_OnFindChanged);
      // 
      // epOgrid1
      // 
      this.epOgrid1.AllowUserToAddRows = false;
      this.epOgrid1.AllowUserToDeleteRows = false;
      this.epOgrid1.AllowUserToOrderColumns = true;
      dataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
      dataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black;
      dataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
      dataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
      this.epOgrid1.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle8;
      this.epOgrid1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
      this.epOgrid1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
      this.epOgrid1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
      this.epOgrid1.BackgroundColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
      this.epOgrid1.BorderStyle = System.Windows.Forms.BorderStyle.None;
      this.epOgrid1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
      dataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
      dataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
      dataGridViewCellStyle9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      dataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText;
      dataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight;
      dataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
      dataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
      this.epOgrid1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle9;
      this.epOgrid1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.ID_SPOSOB_PLATBA,
            this.N_SPOSOB_PLATBA,
            this.POZN1,
            this.POZN2,
            this.POZN3,
            this.POZN4,
            this.POZN,
            this.ZRUS,
            this.STAMP_TIME,
            this.STAMP_USER});
      dataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
      dataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
      dataGridViewCellStyle10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      dataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText;
      dataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
      dataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
      dataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
      this.epOgrid1.DefaultCellStyle = dataGridViewCellStyle10;
      this.epOgrid1.DeleteColumns = false;
      this.epOgrid1.FormName = "Form1";
      this.epOgrid1.GridRowSumar = "";
      this.epOgrid1.Location = new System.Drawing.Point(6, 33);
      this.epOgrid1.Name = "epOgrid1";
      this.epOgrid1.NameForGrid = null;
      dataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
      dataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
      dataGridViewCellStyle11.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      dataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText;
      dataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
      dataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
      dataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
      this.epOgrid1.RowHeadersDefaultCellStyle = dataGridViewCellStyle11;
      this.epOgrid1.RowHeadersWidth = 10;
      this.epOgrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
      this.epOgrid1.Size = new System.Drawing.Size(822, 305);
      this.epOgrid1.TabIndex = 40;
      this.epOgrid1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.epOgrid1_KeyDown);
      this.epOgrid1.OnIns += new OnIns(this.epOgrid1_onIns);
      this.epOgrid1.CellEndEdit += new System.Windows.Forms.DataGridViewCellEventHandler(this.epOgrid1_CellEndEdit);
      this.epOgrid1.OnDel += new OnDel(this.epOgrid1_onDel);
      this.epOgrid1.CurrentCellChanged += new System.EventHandler(this.epOgrid1_CurrentCellChanged);
      this.epOgrid1.OnColumnChange += new OnColumnChange(this.epOgrid1_OnColumnChange);
      // 
      // ID_SPOSOB_PLATBA
      // 
      this.ID_SPOSOB_PLATBA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
      this.ID_SPOSOB_PLATBA.DataPropertyName = "ID_SPOSOB_PLATBA";
      this.ID_SPOSOB_PLATBA.HeaderText = "ID_SPOSOB_PLATBA";
      this.ID_SPOSOB_PLATBA.Name = "ID_SPOSOB_PLATBA";
      this.ID_SPOSOB_PLATBA.Visible = false;
      this.ID_SPOSOB_PLATBA.Width = 140;
      // 
      // N_SPOSOB_PLATBA
      // 
      this.N_SPOSOB_PLATBA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
      this.N_SPOSOB_PLATBA.DataPropertyName = "N_SPOSOB_PLATBA";
      this.N_SPOSOB_PLATBA.HeaderText = "Spôsob";
      this.N_SPOSOB_PLATBA.Name = "N_SPOSOB_PLATBA";
      this.N_SPOSOB_PLATBA.Width = 68;
      // 
      // POZN1
      // 
      this.POZN1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
      this.POZN1.DataPropertyName = "POZN1";
      this.POZN1.HeaderText = "Poznámka 1";
      this.POZN1.Name = "POZN1";
      // 
      // POZN2
      // 
      this.POZN2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
      this.POZN2.DataPropertyName = "POZN2";
      this.POZN2.HeaderText = "Poznámka 2";
      this.POZN2.Name = "POZN2";
      this.POZN2.Width = 91;
      // 
      // POZN3
      // 
      this.POZN3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
      this.POZN3.DataPropertyName = "POZN3";
      this.POZN3.HeaderText = "POZN3";
      this.POZN3.Name = "POZN3";
      this.POZN3.Visible = false;
      this.POZN3.Width = 68;
      // 
      // POZN4
      // 
      this.POZN4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
      this.POZN4.DataPropertyName = "POZN4";
      this.POZN4.HeaderText = "POZN4";
      this.POZN4.Name = "POZN4";
      this.POZN4.Visible = false;
      this.POZN4.Width = 68;
      // 
      // POZN
      // 
      this.POZN.DataPropertyName = "POZN";
      this.POZN.HeaderText = "POZN";
      this.POZN.Name = "POZN";
      this.POZN.Visible = false;
      this.POZN.Width = 62;
      // 
      // ZRUS
      // 
      this.ZRUS.DataPropertyName = "ZRUS";
      this.ZRUS.HeaderText = "ZRUS";
      this.ZRUS.Name = "ZRUS";
      this.ZRUS.Visible = false;
      this.ZRUS.Width = 62;
      // 
      // STAMP_TIME
      // 
      this.STAMP_TIME.DataPropertyName = "STAMP_TIME";
      this.STAMP_TIME.HeaderText = "STAMP_TIME";
      this.STAMP_TIME.Name = "STAMP_TIME";
      this.STAMP_TIME.Visible = false;
      this.STAMP_TIME.Width = 101;
      // 
      // STAMP_USER
      // 
      this.STAMP_USER.DataPropertyName = "STAMP_USER";
      this.STAMP_USER.HeaderText = "STAMP_USER";
      this.STAMP_USER.Name = "STAMP_USER";
      this.STAMP_USER.Visible = false;
      this.STAMP_USER.Width = 105;
      // 
      // controlC_SPOSOB_PLATBA
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
      this.Controls.Add(this.controlDatabase1);
      this.Controls.Add(this.controlF1);
      this.Controls.Add(this.epOgrid1);
      this.Name = "controlC_SPOSOB_PLATBA";
      this.Size = new System.Drawing.Size(828, 371);
      this.Load += new System.EventHandler(this.controlC_SPOSOB_PLATBA_Load);
      ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).EndInit();
      this.ResumeLayout(false);

    }
    #endregion

    private GridView epOgrid1;
    private controlF controlF1;
    private controlDatabase controlDatabase1;
    private System.Windows.Forms.DataGridViewTextBoxColumn ID_SPOSOB_PLATBA;
    private System.Windows.Forms.DataGridViewTextBoxColumn N_SPOSOB_PLATBA;
    private System.Windows.Forms.DataGridViewTextBoxColumn POZN1;
    private System.Windows.Forms.DataGridViewTextBoxColumn POZN2;
    private System.Windows.Forms.DataGridViewTextBoxColumn POZN3;
    private System.Windows.Forms.DataGridViewTextBoxColumn POZN4;
    private System.Windows.Forms.DataGridViewTextBoxColumn POZN;
    private System.Windows.Forms.DataGridViewTextBoxColumn ZRUS;
    private System.Windows.Forms.DataGridViewTextBoxColumn STAMP_TIME;
    private System.Windows.Forms.DataGridViewTextBoxColumn STAMP_USER;
  }
}
