namespace CM.UI
{
    partial class frmCategoryAdd
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.btnOK = new MAIN.UI.EPObutton();
            this.btnCancel = new MAIN.UI.EPObutton();
            this.txtNazov = new MAIN.UI.EPOtextbox();
            this.lblNazov = new System.Windows.Forms.Label();
            this.lblOwnerCategory = new System.Windows.Forms.Label();
            this.txtParentCategory = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // btnOK
            // 
            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOK.BackColor = System.Drawing.Color.FromArgb(215, 215, 215);
            this.btnOK.Caption = "OK";
            this.btnOK.Color = System.Drawing.Color.Empty;
            this.btnOK.ColorBack = System.Drawing.Color.FromArgb(215, 215, 215);
            this.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnOK.Image = null;
            this.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOK.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOK.Info = null;
            this.btnOK.Location = new System.Drawing.Point(224, 92);
            this.btnOK.Name = "btnOK";
            this.btnOK.Ratio = 25;
            this.btnOK.RectangleTextBox = false;
            this.btnOK.Size = new System.Drawing.Size(60, 22);
            this.btnOK.TabIndex = 1;
            this.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOK.UseBackColorSame = false;
            this.btnOK.UseRectangle = true;
            this.btnOK.useResolution = false;
            this.btnOK.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnOK_myClick);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.BackColor = System.Drawing.Color.FromArgb(215, 215, 215);
            this.btnCancel.Caption = "Zrušiť";
            this.btnCancel.Color = System.Drawing.Color.Empty;
            this.btnCancel.ColorBack = System.Drawing.Color.FromArgb(215, 215, 215);
            this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCancel.Image = null;
            this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancel.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancel.Info = null;
            this.btnCancel.Location = new System.Drawing.Point(160, 92);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Ratio = 25;
            this.btnCancel.RectangleTextBox = false;
            this.btnCancel.Size = new System.Drawing.Size(60, 22);
            this.btnCancel.TabIndex = 2;
            this.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancel.UseBackColorSame = false;
            this.btnCancel.UseRectangle = true;
            this.btnCancel.useResolution = false;
            this.btnCancel.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnCancel_myClick);
            // 
            // txtNazov
            // 
            this.txtNazov.Active = false;
            this.txtNazov.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtNazov.CanBeBlank = true;
            this.txtNazov.Caption = "";
            this.txtNazov.Color = System.Drawing.Color.White;
            this.txtNazov.IsEmail = false;
            this.txtNazov.Location = new System.Drawing.Point(126, 53);
            this.txtNazov.Multiline = false;
            this.txtNazov.Name = "txtNazov";
            this.txtNazov.PasswordChar = '\0';
            this.txtNazov.Ratio = 50;
            this.txtNazov.RectangleTextBox = false;
            this.txtNazov.Size = new System.Drawing.Size(162, 20);
            this.txtNazov.TabIndex = 0;
            this.txtNazov.TextAling = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtNazov.useResolution = false;
            this.txtNazov.Value = "";
            // 
            // lblNazov
            // 
            this.lblNazov.AutoSize = true;
            this.lblNazov.Location = new System.Drawing.Point(33, 57);
            this.lblNazov.Name = "lblNazov";
            this.lblNazov.Size = new System.Drawing.Size(85, 13);
            this.lblNazov.TabIndex = 17;
            this.lblNazov.Text = "Názov kategórie";
            // 
            // lblOwnerCategory
            // 
            this.lblOwnerCategory.AutoSize = true;
            this.lblOwnerCategory.Location = new System.Drawing.Point(12, 33);
            this.lblOwnerCategory.Name = "lblOwnerCategory";
            this.lblOwnerCategory.Size = new System.Drawing.Size(107, 13);
            this.lblOwnerCategory.TabIndex = 19;
            this.lblOwnerCategory.Text = "Nadradená kategória";
            // 
            // txtParentCategory
            // 
            this.txtParentCategory.AutoSize = true;
            this.txtParentCategory.Location = new System.Drawing.Point(125, 33);
            this.txtParentCategory.Name = "txtParentCategory";
            this.txtParentCategory.Size = new System.Drawing.Size(16, 13);
            this.txtParentCategory.TabIndex = 20;
            this.txtParentCategory.Text = "...";
            // 
            // frmCategoryAdd
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Caption = "Pridanie kategórie";
            this.ClientSize = new System.Drawing.Size(296, 122);
            this.Controls.Add(this.txtParentCategory);
            this.Controls.Add(this.lblOwnerCategory);
            this.Controls.Add(this.lblNazov);
            this.Controls.Add(this.txtNazov);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Name = "frmCategoryAdd";
            this.Text = "Pridanie kategórie";
            this.Load += new System.EventHandler(this.frmCategoryAdd_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmCategoryAdd_KeyDown);
            this.Controls.SetChildIndex(this.btnOK, 0);
            this.Controls.SetChildIndex(this.btnCancel, 0);
            this.Controls.SetChildIndex(this.txtNazov, 0);
            this.Controls.SetChildIndex(this.lblNazov, 0);
            this.Controls.SetChildIndex(this.lblOwnerCategory, 0);
            this.Controls.SetChildIndex(this.txtParentCategory, 0);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private MAIN.UI.EPObutton btnOK;
        private MAIN.UI.EPObutton btnCancel;
        private System.Windows.Forms.Label lblNazov;
        public MAIN.UI.EPOtextbox txtNazov;
        private System.Windows.Forms.Label lblOwnerCategory;
        private System.Windows.Forms.Label txtParentCategory;
    }
}
