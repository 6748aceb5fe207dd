/*
 * A four-tab notes panel: each tab holds a borderless rich text box docked to fill it and a save
 * button anchored to its bottom-left corner. Only the first tab, titled "Audit", reacts to input.
 * When it gains focus while blank, it gets a date-time stamp. Each Return key press appends a new
 * stamp on its own line.
 */
#region

using System;
using System.Windows.Forms;

#endregion

namespace Office.UI
{
    public class controlPoznamka : UserControl
    {
        private TabControl tabControl1;
        private TabPage tabPozn1;
        private RichTextBox richPozn1;
        private TabPage tabPozn2;
        private RichTextBox richPozn2;
        private TabPage tabPozn3;
        private RichTextBox richPozn3;
        private TabPage tabPozn4;
        private RichTextBox richPozn4;
        private MAIN.UI.EPObutton btnSave1;
        private MAIN.UI.EPObutton btnSave2;
        private MAIN.UI.EPObutton btnSave3;
        private MAIN.UI.EPObutton btnSave4;
        /// <summary>
        /// Sits on the fourth tab beside richPozn4, and both are docked to fill it.
        /// </summary>
        private RichTextBox richPozn44;
        private System.ComponentModel.IContainer components = null;

        public controlPoznamka()
        {
            // Every control field stays null until this call builds it.
            InitializeComponent();
        }

        private void richPozn1_TextChanged(object sender, EventArgs e)
        {
        }

        private void richPozn1_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            // Pressing Enter in the audit field writes the stamp into the audit field.
            if (e.KeyCode == Keys.Return) AddDate(true);
        }

        /// <summary>
        /// Example: focusing a blank box gives "[stamp] \n", and a later Return turns it into
        /// "[stamp] \n\n[stamp2] ".
        /// </summary>
        private void AddDate(bool newLine)
        {
            // On Enter the stamp goes on its own new line, giving "...\n[current date and time] ".
            // The date text follows the current culture's format.
            if (newLine) richPozn1.Text += "\n";
            richPozn1.Text += "[" + DateTime.Now + "] ";
            // Selects the stamp's trailing space, one character before the end.
            richPozn1.Select(richPozn1.Text.Length - 1, 1);
            // On first focus the line break comes after the stamp instead of before it.
            if (!newLine) richPozn1.Text += "\n";
        }

        private void richPozn1_Enter(object sender, EventArgs e)
        {
            // Stamps only when the audit field is blank or whitespace, so entering the audit field
            // again adds no second stamp.
            if (richPozn1.Text.Trim() == "") AddDate(false);
        }

        private void btnSave1_myClick(object sender, EventArgs e)
        {
        }

        private void btnSave2_myClick(object sender, EventArgs e)
        {
        }

        private void btnSave3_myClick(object sender, EventArgs e)
        {
        }

        private void btnSave4_myClick(object sender, EventArgs e)
        {
        }

        protected override void Dispose(bool disposing)
        {
            // The components container is only created when designer components need it, hence the
            // null check.
            if (disposing && (components != null)) components.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// Layout is suspended while the control tree is assembled and resumed once at the end.
        /// </summary>
        private void InitializeComponent()
        {
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tabPozn1 = new System.Windows.Forms.TabPage();
            this.btnSave1 = new MAIN.UI.EPObutton();
            this.richPozn1 = new System.Windows.Forms.RichTextBox();
            this.tabPozn2 = new System.Windows.Forms.TabPage();
            this.btnSave2 = new MAIN.UI.EPObutton();
            this.richPozn2 = new System.Windows.Forms.RichTextBox();
            this.tabPozn3 = new System.Windows.Forms.TabPage();
            this.btnSave3 = new MAIN.UI.EPObutton();
            this.richPozn3 = new System.Windows.Forms.RichTextBox();
            this.tabPozn4 = new System.Windows.Forms.TabPage();
            this.richPozn44 = new System.Windows.Forms.RichTextBox();
            this.btnSave4 = new MAIN.UI.EPObutton();
            this.richPozn4 = new System.Windows.Forms.RichTextBox();
            this.tabControl1.SuspendLayout();
            this.tabPozn1.SuspendLayout();
            this.tabPozn2.SuspendLayout();
            this.tabPozn3.SuspendLayout();
            this.tabPozn4.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tabPozn1);
            this.tabControl1.Controls.Add(this.tabPozn2);
            this.tabControl1.Controls.Add(this.tabPozn3);
            this.tabControl1.Controls.Add(this.tabPozn4);
            this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl1.Location = new System.Drawing.Point(0,0);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(530,273);
            this.tabControl1.TabIndex = 1;
            // 
            // tabPozn1
            // 
            this.tabPozn1.Controls.Add(this.btnSave1);
            this.tabPozn1.Controls.Add(this.richPozn1);
            this.tabPozn1.Location = new System.Drawing.Point(4,22);
            this.tabPozn1.Name = "tabPozn1";
            this.tabPozn1.Padding = new System.Windows.Forms.Padding(3);
            this.tabPozn1.Size = new System.Drawing.Size(522,247);
            this.tabPozn1.TabIndex = 0;
            this.tabPozn1.Text = "Audit";
            this.tabPozn1.UseVisualStyleBackColor = true;
            // 
            // btnSave1
            // 
            this.btnSave1.Anchor =
            ((System.Windows.Forms.AnchorStyles)
            ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnSave1.BackColor = System.Drawing.Color.White;
            this.btnSave1.Caption = "";
            this.btnSave1.Color = System.Drawing.Color.White;
            this.btnSave1.ColorBack = System.Drawing.Color.White;
            this.btnSave1.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSave1.Image = global::Office.UI.Properties.Resources.save;
            this.btnSave1.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave1.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave1.Info = null;
            this.btnSave1.Location = new System.Drawing.Point(5,220);
            this.btnSave1.Name = "btnSave1";
            this.btnSave1.Ratio = 60;
            this.btnSave1.RectangleTextBox = false;
            this.btnSave1.Size = new System.Drawing.Size(30,24);
            this.btnSave1.TabIndex = 4;
            this.btnSave1.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave1.UseBackColorSame = false;
            this.btnSave1.UseRectangle = false;
            this.btnSave1.useResolution = false;
            this.btnSave1.myClick +=
            new MAIN.UI.EPObutton.myClickEventHandler(this.btnSave1_myClick);
            // 
            // richPozn1
            // 
            this.richPozn1.BackColor = System.Drawing.Color.White;
            this.richPozn1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.richPozn1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richPozn1.EnableAutoDragDrop = true;
            this.richPozn1.Location = new System.Drawing.Point(3,3);
            this.richPozn1.Name = "richPozn1";
            this.richPozn1.Size = new System.Drawing.Size(516,241);
            this.richPozn1.TabIndex = 0;
            this.richPozn1.Text = "";
            this.richPozn1.Enter += new System.EventHandler(this.richPozn1_Enter);
            this.richPozn1.PreviewKeyDown +=
            new System.Windows.Forms.PreviewKeyDownEventHandler(this.richPozn1_PreviewKeyDown);
            this.richPozn1.TextChanged +=
            new System.EventHandler(this.richPozn1_TextChanged);
            // 
            // tabPozn2
            // 
            this.tabPozn2.Controls.Add(this.btnSave2);
            this.tabPozn2.Controls.Add(this.richPozn2);
            this.tabPozn2.Location = new System.Drawing.Point(4,22);
            this.tabPozn2.Name = "tabPozn2";
            this.tabPozn2.Padding = new System.Windows.Forms.Padding(3);
            this.tabPozn2.Size = new System.Drawing.Size(522,247);
            this.tabPozn2.TabIndex = 1;
            this.tabPozn2.Text = "Poznámka2";
            this.tabPozn2.UseVisualStyleBackColor = true;
            // 
            // btnSave2
            // 
            this.btnSave2.Anchor =
            ((System.Windows.Forms.AnchorStyles)
            ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnSave2.BackColor = System.Drawing.Color.White;
            this.btnSave2.Caption = "";
            this.btnSave2.Color = System.Drawing.Color.White;
            this.btnSave2.ColorBack = System.Drawing.Color.White;
            this.btnSave2.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSave2.Image = global::Office.UI.Properties.Resources.save;
            this.btnSave2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave2.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave2.Info = null;
            this.btnSave2.Location = new System.Drawing.Point(2,220);
            this.btnSave2.Name = "btnSave2";
            this.btnSave2.Ratio = 60;
            this.btnSave2.RectangleTextBox = false;
            this.btnSave2.Size = new System.Drawing.Size(30,24);
            this.btnSave2.TabIndex = 5;
            this.btnSave2.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave2.UseBackColorSame = false;
            this.btnSave2.UseRectangle = false;
            this.btnSave2.useResolution = false;
            this.btnSave2.myClick +=
            new MAIN.UI.EPObutton.myClickEventHandler(this.btnSave2_myClick);
            // 
            // richPozn2
            // 
            this.richPozn2.BackColor = System.Drawing.Color.White;
            this.richPozn2.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.richPozn2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richPozn2.EnableAutoDragDrop = true;
            this.richPozn2.Location = new System.Drawing.Point(3,3);
            this.richPozn2.Name = "richPozn2";
            this.richPozn2.Size = new System.Drawing.Size(516,241);
            this.richPozn2.TabIndex = 1;
            this.richPozn2.Text = "";
            // 
            // tabPozn3
            // 
            this.tabPozn3.Controls.Add(this.btnSave3);
            this.tabPozn3.Controls.Add(this.richPozn3);
            this.tabPozn3.Location = new System.Drawing.Point(4,22);
            this.tabPozn3.Name = "tabPozn3";
            this.tabPozn3.Size = new System.Drawing.Size(522,247);
            this.tabPozn3.TabIndex = 2;
            this.tabPozn3.Text = "Poznámka3";
            this.tabPozn3.UseVisualStyleBackColor = true;
            // 
            // btnSave3
            // 
            this.btnSave3.Anchor =
            ((System.Windows.Forms.AnchorStyles)
            ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnSave3.BackColor = System.Drawing.Color.White;
            this.btnSave3.Caption = "";
            this.btnSave3.Color = System.Drawing.Color.White;
            this.btnSave3.ColorBack = System.Drawing.Color.White;
            this.btnSave3.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSave3.Image = global::Office.UI.Properties.Resources.save;
            this.btnSave3.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave3.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave3.Info = null;
            this.btnSave3.Location = new System.Drawing.Point(0,222);
            this.btnSave3.Name = "btnSave3";
            this.btnSave3.Ratio = 60;
            this.btnSave3.RectangleTextBox = false;
            this.btnSave3.Size = new System.Drawing.Size(30,24);
            this.btnSave3.TabIndex = 5;
            this.btnSave3.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave3.UseBackColorSame = false;
            this.btnSave3.UseRectangle = false;
            this.btnSave3.useResolution = false;
            this.btnSave3.myClick +=
            new MAIN.UI.EPObutton.myClickEventHandler(this.btnSave3_myClick);
            // 
            // richPozn3
            // 
            this.richPozn3.BackColor = System.Drawing.Color.White;
            this.richPozn3.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.richPozn3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richPozn3.EnableAutoDragDrop = true;
            this.richPozn3.Location = new System.Drawing.Point(0,0);
            this.richPozn3.Name = "richPozn3";
            this.richPozn3.Size = new System.Drawing.Size(522,247);
            this.richPozn3.TabIndex = 1;
            this.richPozn3.Text = "";
            // 
            // tabPozn4
            // 
            this.tabPozn4.Controls.Add(this.btnSave4);
            this.tabPozn4.Controls.Add(this.richPozn44);
            this.tabPozn4.Controls.Add(this.richPozn4);
            this.tabPozn4.Location = new System.Drawing.Point(4,22);
            this.tabPozn4.Name = "tabPozn4";
            this.tabPozn4.Size = new System.Drawing.Size(522,247);
            this.tabPozn4.TabIndex = 3;
            this.tabPozn4.Text = "Poznámka4";
            this.tabPozn4.UseVisualStyleBackColor = true;
            // 
            // richPozn44
            // 
            this.richPozn44.BackColor = System.Drawing.Color.White;
            this.richPozn44.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.richPozn44.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richPozn44.EnableAutoDragDrop = true;
            this.richPozn44.Location = new System.Drawing.Point(0,0);
            this.richPozn44.Name = "richPozn44";
            this.richPozn44.Size = new System.Drawing.Size(522,247);
            this.richPozn44.TabIndex = 3;
            this.richPozn44.Text = "";
            // 
            // btnSave4
            // 
            this.btnSave4.Anchor =
            ((System.Windows.Forms.AnchorStyles)
            ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnSave4.BackColor = System.Drawing.Color.White;
            this.btnSave4.Caption = "";
            this.btnSave4.Color = System.Drawing.Color.White;
            this.btnSave4.ColorBack = System.Drawing.Color.White;
            this.btnSave4.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSave4.Image = global::Office.UI.Properties.Resources.save;
            this.btnSave4.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave4.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave4.Info = null;
            this.btnSave4.Location = new System.Drawing.Point(3,223);
            this.btnSave4.Name = "btnSave4";
            this.btnSave4.Ratio = 60;
            this.btnSave4.RectangleTextBox = false;
            this.btnSave4.Size = new System.Drawing.Size(30,24);
            this.btnSave4.TabIndex = 6;
            this.btnSave4.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave4.UseBackColorSame = false;
            this.btnSave4.UseRectangle = false;
            this.btnSave4.useResolution = false;
            this.btnSave4.myClick +=
            new MAIN.UI.EPObutton.myClickEventHandler(this.btnSave4_myClick);
            // 
            // richPozn4
            // 
            this.richPozn4.BackColor = System.Drawing.Color.White;
            this.richPozn4.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.richPozn4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richPozn4.EnableAutoDragDrop = true;
            this.richPozn4.Location = new System.Drawing.Point(0,0);
            this.richPozn4.Name = "richPozn4";
            this.richPozn4.Size = new System.Drawing.Size(522,247);
            this.richPozn4.TabIndex = 2;
            this.richPozn4.Text = "";
            // 
            // controlPoznamka
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F,13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tabControl1);
            this.Name = "controlPoznamka";
            this.Size = new System.Drawing.Size(530,273);
            this.tabControl1.ResumeLayout(false);
            this.tabPozn1.ResumeLayout(false);
            this.tabPozn2.ResumeLayout(false);
            this.tabPozn3.ResumeLayout(false);
            this.tabPozn4.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
