#region

using System;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Resources;
using System.Drawing;
using System.Windows.Forms;

#endregion

namespace Office.UI
{
    public partial class controlCountryZoznam
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;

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

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle14 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle15 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle16 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle17 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle18 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle19 = new System.Windows.Forms.DataGridViewCellStyle();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(controlCountryZoznam));
            this.controlDatabase1 = new Office.UI.controlDatabase();
            this.controlF1 = new Office.UI.controlF();
            this.epOgrid1 = new Office.UI.GridView();
            this.XSOURCE = new System.Windows.Forms.DataGridViewButtonColumn();
            this.XFLAG = new System.Windows.Forms.DataGridViewImageColumn();
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).BeginInit();
            this.SuspendLayout();
            // 
            // controlDatabase1
            // 
            this.controlDatabase1.BackColor = System.Drawing.Color.Black;
            this.controlDatabase1.Location = new System.Drawing.Point(3, 4);
            this.controlDatabase1.myColor = System.Drawing.Color.FromArgb(((int)(((byte)(60)))), ((int)(((byte)(60)))), ((int)(((byte)(60)))));
            this.controlDatabase1.Name = "controlDatabase1";
            this.controlDatabase1.ShowEdit = true;
            this.controlDatabase1.ShowMinus = true;
            this.controlDatabase1.ShowPlus = true;
            this.controlDatabase1.ShowPrint = true;
            this.controlDatabase1.ShowRefresh = true;
            this.controlDatabase1.Size = new System.Drawing.Size(196, 30);
            this.controlDatabase1.TabIndex = 42;
            this.controlDatabase1.OnRefresh += new Office.UI.Refresh(this.controlDatabase1_OnRefresh);
            this.controlDatabase1.OnMinus += new Office.UI.Minus(this.controlDatabase1_OnMinus);
            this.controlDatabase1.OnPlus += new Office.UI.Plus(this.controlDatabase1_OnPlus);
            // 
            // controlF1
            // 
            this.controlF1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.controlF1.BackColor = System.Drawing.Color.Black;
            this.controlF1.Condition = null;
            this.controlF1.DefaultValue = "Titul";
            this.controlF1.DisplayMember = null;
            this.controlF1.Location = new System.Drawing.Point(0, 322);
            this.controlF1.myColor = System.Drawing.Color.Black;
            this.controlF1.myGrid = null;
            this.controlF1.myTable = null;
            this.controlF1.Name = "controlF1";
            this.controlF1.ShowButtons = false;
            this.controlF1.ShowCount = true;
            this.controlF1.Size = new System.Drawing.Size(617, 30);
            this.controlF1.TabIndex = 41;
            this.controlF1.ValueMember = null;
            this.controlF1.OnFindChanged += new Office.UI.FindChanged(this.controlF1_OnFindChanged);
            // 
            // epOgrid1
            // 
            this.epOgrid1.AllowUserToAddRows = false;
            this.epOgrid1.AllowUserToDeleteRows = false;
            this.epOgrid1.AllowUserToOrderColumns = true;
            dataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
            dataGridViewCellStyle14.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            this.epOgrid1.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle14;
            this.epOgrid1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.epOgrid1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.epOgrid1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.epOgrid1.BackgroundColor = System.Drawing.Color.Black;
            this.epOgrid1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.epOgrid1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            dataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(170)))), ((int)(((byte)(170)))), ((int)(((byte)(170)))));
            dataGridViewCellStyle15.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle15.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlLightLight;
            dataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.epOgrid1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle15;
            this.epOgrid1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.XSOURCE,
            this.XFLAG});
            dataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle16.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            dataGridViewCellStyle16.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.epOgrid1.DefaultCellStyle = dataGridViewCellStyle16;
            this.epOgrid1.DeleteColumns = false;
            this.epOgrid1.FormName = "controlBankovky";
            this.epOgrid1.GridRowSumar = "";
            this.epOgrid1.Location = new System.Drawing.Point(6, 36);
            this.epOgrid1.Name = "epOgrid1";
            this.epOgrid1.NameForGrid = null;
            dataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            dataGridViewCellStyle17.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.epOgrid1.RowHeadersDefaultCellStyle = dataGridViewCellStyle17;
            this.epOgrid1.RowHeadersWidth = 10;
            this.epOgrid1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.epOgrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.epOgrid1.Size = new System.Drawing.Size(817, 277);
            this.epOgrid1.TabIndex = 40;
            this.epOgrid1.CellBeginEdit += new System.Windows.Forms.DataGridViewCellCancelEventHandler(this.epOgrid1_CellBeginEdit);
            this.epOgrid1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.epOgrid1_KeyDown);
            this.epOgrid1.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.epOgrid1_CellClick);
            this.epOgrid1.OnIns += new Office.UI.OnIns(this.epOgrid1_onIns);
            this.epOgrid1.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.epOgrid1_PreviewKeyDown);
            this.epOgrid1.CellEndEdit += new System.Windows.Forms.DataGridViewCellEventHandler(this.epOgrid1_CellEndEdit);
            this.epOgrid1.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.epOgrid1_CellValueChanged);
            this.epOgrid1.OnDel += new Office.UI.OnDel(this.epOgrid1_onDel);
            this.epOgrid1.CurrentCellChanged += new System.EventHandler(this.epOgrid1_CurrentCellChanged);
            this.epOgrid1.OnColumnChange += new Office.UI.OnColumnChange(this.epOgrid1_OnColumnChange);
            this.epOgrid1.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.epOgrid1_CellContentClick);
            // 
            // XSOURCE
            // 
            this.XSOURCE.DataPropertyName = "XSOURCE";
            dataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle18.NullValue = "None";
            this.XSOURCE.DefaultCellStyle = dataGridViewCellStyle18;
            this.XSOURCE.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.XSOURCE.HeaderText = "SOURCE";
            this.XSOURCE.Name = "XSOURCE";
            this.XSOURCE.Width = 58;
            // 
            // XFLAG
            // 
            this.XFLAG.DataPropertyName = "XFLAG";
            dataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle19.BackColor = System.Drawing.Color.Black;
            this.XFLAG.DefaultCellStyle = dataGridViewCellStyle19;
            this.XFLAG.HeaderText = "FLAG";
            this.XFLAG.Image = ((System.Drawing.Image)(resources.GetObject("XFLAG.Image")));
            this.XFLAG.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch;
            this.XFLAG.Name = "XFLAG";
            this.XFLAG.Width = 40;
            // 
            // controlCountryZoznam
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Black;
            this.Controls.Add(this.controlDatabase1);
            this.Controls.Add(this.controlF1);
            this.Controls.Add(this.epOgrid1);
            this.Name = "controlCountryZoznam";
            this.Size = new System.Drawing.Size(826, 355);
            this.Load += new System.EventHandler(this.controlCountryZoznam_Load);
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).EndInit();
            this.ResumeLayout(false);

        }

        #region Windows Form Designer generated code

        #endregion
    }
}
