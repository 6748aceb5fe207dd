namespace Office.UI
{
    partial class frmTlac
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnCancel = new MAIN.UI.EPObutton();
            this.btnOK = new MAIN.UI.EPObutton();
            this.cbBoxAll = new MAIN.UI.EPOcheckbox();
            this.chboxZoznamStlpcov = new MAIN.UI.EPOcheckbox();
            this.chboxAuditOsoba = new MAIN.UI.EPOcheckbox();
            this.controlTlac1 = new Office.UI.controlTlac();

            this.SuspendLayout();

            // 
            // btnCancel
            // 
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
            this.btnCancel.Location = new System.Drawing.Point(529, 281);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Ratio = 25;
            this.btnCancel.RectangleTextBox = false;
            this.btnCancel.Size = new System.Drawing.Size(62, 23);
            this.btnCancel.TabIndex = 20;
            this.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancel.UseBackColorSame = false;
            this.btnCancel.UseRectangle = true;
            this.btnCancel.useResolution = false;
            this.btnCancel.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnCancel_myClick);

            // 
            // btnOK
            // 
            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOK.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.btnOK.Caption = "OK";
            this.btnOK.Color = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
            this.btnOK.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnOK.Image = null;
            this.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOK.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOK.Info = null;
            this.btnOK.Location = new System.Drawing.Point(593, 281);
            this.btnOK.Name = "btnOK";
            this.btnOK.Ratio = 25;
            this.btnOK.RectangleTextBox = false;
            this.btnOK.Size = new System.Drawing.Size(63, 23);
            this.btnOK.TabIndex = 19;
            this.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOK.UseBackColorSame = false;
            this.btnOK.UseRectangle = true;
            this.btnOK.useResolution = false;
            this.btnOK.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnOK_myClick);

            // 
            // cbBoxAll
            // 
            this.cbBoxAll.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.cbBoxAll.Caption = "Tlač všetkých hodnôt";
            this.cbBoxAll.Checked = false;
            this.cbBoxAll.Location = new System.Drawing.Point(172, 278);
            this.cbBoxAll.Name = "cbBoxAll";
            this.cbBoxAll.Size = new System.Drawing.Size(152, 22);
            this.cbBoxAll.TabIndex = 22;

            // 
            // chboxZoznamStlpcov
            // 
            this.chboxZoznamStlpcov.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.chboxZoznamStlpcov.Caption = "Editovať vybratú zostavu";
            this.chboxZoznamStlpcov.Checked = false;
            this.chboxZoznamStlpcov.Location = new System.Drawing.Point(12, 278);
            this.chboxZoznamStlpcov.Name = "chboxZoznamStlpcov";
            this.chboxZoznamStlpcov.Size = new System.Drawing.Size(166, 22);
            this.chboxZoznamStlpcov.TabIndex = 23;
            this.chboxZoznamStlpcov.Click += new System.EventHandler(this.chboxZoznamStlpcov_Click);
            this.chboxZoznamStlpcov.myCheckedChanged += new MAIN.UI.EPOcheckbox.myCheckedChangedEventHandler(this.chboxZoznamStlpcov_myCheckedChanged);

            // 
            // chboxAuditOsoba
            // 
            this.chboxAuditOsoba.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.chboxAuditOsoba.Caption = "Uložiť zostavu do auditu osoby";
            this.chboxAuditOsoba.Checked = false;
            this.chboxAuditOsoba.Location = new System.Drawing.Point(316, 278);
            this.chboxAuditOsoba.Name = "chboxAuditOsoba";
            this.chboxAuditOsoba.Size = new System.Drawing.Size(204, 22);
            this.chboxAuditOsoba.TabIndex = 24;
            this.chboxAuditOsoba.Click += new System.EventHandler(this.chboxAuditOsoba_Click);
            this.chboxAuditOsoba.myCheckedChanged += new MAIN.UI.EPOcheckbox.myCheckedChangedEventHandler(this.chboxAuditOsoba_myCheckedChanged);

            // 
            // controlTlac1
            // 
            this.controlTlac1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.controlTlac1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.controlTlac1.File = null;
            this.controlTlac1.ID = 0;
            this.controlTlac1.Location = new System.Drawing.Point(6, 27);
            this.controlTlac1.Name = "controlTlac1";
            this.controlTlac1.ObjectName = null;
            this.controlTlac1.Size = new System.Drawing.Size(654, 281);
            this.controlTlac1.TabIndex = 21;
            this.controlTlac1.OnReportChanged += new ReportChanged(this.controlTlac1_OnReportChanged);

            // 
            // frmTlac
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Caption = "Tlač";
            this.ClientSize = new System.Drawing.Size(667, 314);
            this.Controls.Add(this.chboxAuditOsoba);
            this.Controls.Add(this.chboxZoznamStlpcov);
            this.Controls.Add(this.cbBoxAll);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.controlTlac1);

            this.Name = "frmTlac";
            this.Text = "Tlač";
            this.Load += new System.EventHandler(this.frmTlac_Load);

            this.Controls.SetChildIndex(this.controlTlac1, 0);
            this.Controls.SetChildIndex(this.btnOK, 0);
            this.Controls.SetChildIndex(this.btnCancel, 0);
            this.Controls.SetChildIndex(this.cbBoxAll, 0);
            this.Controls.SetChildIndex(this.chboxZoznamStlpcov, 0);
            this.Controls.SetChildIndex(this.chboxAuditOsoba, 0);
            this.ResumeLayout(false);
        }

        #endregion

        private MAIN.UI.EPObutton btnCancel;
        private MAIN.UI.EPObutton btnOK;
        private controlTlac controlTlac1;
        private MAIN.UI.EPOcheckbox cbBoxAll;
        private MAIN.UI.EPOcheckbox chboxZoznamStlpcov;
        private MAIN.UI.EPOcheckbox chboxAuditOsoba;
    }
}
