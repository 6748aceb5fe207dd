namespace Office.UI
{
    partial class controlC_POMER
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private GridView epOgrid1;
        private controlF controlF1;
        private controlDatabase controlDatabase1;
        private System.Windows.Forms.DataGridViewTextBoxColumn ID_POMER;
        private System.Windows.Forms.DataGridViewTextBoxColumn NAZOV;
        private System.Windows.Forms.DataGridViewTextBoxColumn POZN1;
        private System.Windows.Forms.DataGridViewTextBoxColumn POZN2;
        private System.Windows.Forms.DataGridViewTextBoxColumn POZN3;
        private System.Windows.Forms.DataGridViewTextBoxColumn POZN4;
        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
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
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            this.controlDatabase1 = new Office.UI.controlDatabase();
            this.controlF1 = new Office.UI.controlF();
            this.epOgrid1 = new Office.UI.GridView();
            this.ID_POMER = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.NAZOV = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.POZN1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.POZN2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.POZN3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.POZN4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).BeginInit();
            this.SuspendLayout();
            // 
            // controlDatabase1
            // 
            this.controlDatabase1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.controlDatabase1.Location = new System.Drawing.Point(3, 5);
            this.controlDatabase1.Name = "controlDatabase1";
            this.controlDatabase1.ShowEdit = true;
            this.controlDatabase1.ShowMinus = true;
            this.controlDatabase1.ShowPlus = true;
            this.controlDatabase1.ShowPrint = true;
            this.controlDatabase1.ShowRefresh = true;
            this.controlDatabase1.Size = new System.Drawing.Size(181, 30);
            this.controlDatabase1.TabIndex = 42;
            this.controlDatabase1.OnRefresh += new Office.UI.Refresh(this.controlDatabase1_OnRefresh);
            this.controlDatabase1.OnMinus += new Office.UI.Minus(this.controlDatabase1_OnMinus);
            this.controlDatabase1.OnPlus += new Office.UI.Plus(this.controlDatabase1_OnPlus);
            // 
            // controlF1
            // 
            this.controlF1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.controlF1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.controlF1.Condition = null;
            this.controlF1.DefaultValue = "Titul";
            this.controlF1.DisplayMember = null;
            this.controlF1.Location = new System.Drawing.Point(3, 431);
            this.controlF1.myGrid = null;
            this.controlF1.myTable = null;
            this.controlF1.Name = "controlF1";
            this.controlF1.ShowButtons = false;
            this.controlF1.ShowCount = true;
            this.controlF1.Size = new System.Drawing.Size(510, 30);
            this.controlF1.TabIndex = 41;
            this.controlF1.ValueMember = null;
            this.controlF1.OnFindChanged += new Office.UI.FindChanged(this.controlF1_OnFindChanged);
            // 
            // epOgrid1
            // 
            this.epOgrid1.AllowUserToAddRows = false;
            this.epOgrid1.AllowUserToDeleteRows = false;
            this.epOgrid1.AllowUserToOrderColumns = true;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            this.epOgrid1.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            this.epOgrid1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.epOgrid1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.epOgrid1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.epOgrid1.BackgroundColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.epOgrid1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.epOgrid1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.epOgrid1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2;
            this.epOgrid1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.ID_POMER,
            this.NAZOV,
            this.POZN1,
            this.POZN2,
            this.POZN3,
            this.POZN4});
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.epOgrid1.DefaultCellStyle = dataGridViewCellStyle3;
            this.epOgrid1.DeleteColumns = false;
            this.epOgrid1.FormName = "Form1";
            this.epOgrid1.GridRowSumar = "";
            this.epOgrid1.Location = new System.Drawing.Point(3, 35);
            this.epOgrid1.Name = "epOgrid1";
            this.epOgrid1.NameForGrid = null;
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            dataGridViewCellStyle4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.epOgrid1.RowHeadersDefaultCellStyle = dataGridViewCellStyle4;
            this.epOgrid1.RowHeadersWidth = 10;
            this.epOgrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.epOgrid1.Size = new System.Drawing.Size(837, 394);
            this.epOgrid1.TabIndex = 40;
            this.epOgrid1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.epOgrid1_KeyDown);
            this.epOgrid1.OnIns += new Office.UI.OnIns(this.epOgrid1_onIns);
            this.epOgrid1.CellEndEdit += new System.Windows.Forms.DataGridViewCellEventHandler(this.epOgrid1_CellEndEdit);
            this.epOgrid1.OnDel += new Office.UI.OnDel(this.epOgrid1_onDel);
            this.epOgrid1.CurrentCellChanged += new System.EventHandler(this.epOgrid1_CurrentCellChanged);
            this.epOgrid1.OnColumnChange += new Office.UI.OnColumnChange(this.epOgrid1_OnColumnChange);
            // 
            // ID_POMER
            // 
            this.ID_POMER.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.ID_POMER.DataPropertyName = "ID_POMER";
            this.ID_POMER.HeaderText = "ID_POMER";
            this.ID_POMER.Name = "ID_POMER";
            this.ID_POMER.Visible = false;
            this.ID_POMER.Width = 88;
            // 
            // NAZOV
            // 
            this.NAZOV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.NAZOV.DataPropertyName = "NAZOV";
            this.NAZOV.HeaderText = "Názov";
            this.NAZOV.Name = "NAZOV";
            this.NAZOV.Width = 63;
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
            // controlC_POMER
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.Controls.Add(this.epOgrid1);
            this.Controls.Add(this.controlF1);
            this.Controls.Add(this.controlDatabase1);
            this.Name = "controlC_POMER";
            this.Size = new System.Drawing.Size(843, 461);
            this.Load += new System.EventHandler(this.controlC_POMER_Load);
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
