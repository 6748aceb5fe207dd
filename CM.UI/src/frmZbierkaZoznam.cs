/*
 * Modal dialog around a controlZbierkaZoznam list. The constructor replaces the button captions
 * and title with resource strings for the shared culture. On Load, the list's database controls
 * are hidden before its data is loaded. OK and Cancel close the form with the matching
 * DialogResult. Callers read or set the list control's ID through IdMoney.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using MAIN.UI;
using System.Resources;
using MAIN.VAR;

namespace CM.UI
{
	public class frmZbierkaZoznam : MAIN.UI.frmUI
	{
		private System.ComponentModel.IContainer components = null;
		
		ResourceManager rm;
		private controlZbierkaZoznam controlZbierkaZoznam1;
		private EPObutton btnCancel;
		private EPObutton btnOK;
		
		public frmZbierkaZoznam()
		{
			InitializeComponent();

			// Localized captions are applied after InitializeComponent, so they overwrite the
			// designer's fixed texts.
			rm = new System.Resources.ResourceManager("CM.UI.cmUI", typeof(frmZbierkaZoznam).Assembly);
	
			btnOK.Caption = rm.GetString("btnOK", MAIN.VAR.SharedVariables.Culture);
			btnCancel.Caption  = rm.GetString("btnCancel", MAIN.VAR.SharedVariables.Culture);
			this.Text = rm.GetString("frmZbierkaZoznam", MAIN.VAR.SharedVariables.Culture);
		}
		
		public  int IdMoney 
		{
			get
			{
				return this.controlZbierkaZoznam1.ID;
			}
			set
			{
				controlZbierkaZoznam1.ID = value;
			}
		}

		private void btnOK_myClick(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.OK;
			Close();
		}

		private void btnCancel_myClick(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			Close();
		}

		private void frmZbierkaZoznam_Load(object sender, System.EventArgs e)
		{
			this.controlZbierkaZoznam1.ShowDatabaseControl=false;
			// Zobrazi cely zoznam z tabulky Money, oznamci prislusnu Id
			this.controlZbierkaZoznam1.LoadData(-1, false);
		}
		
		protected override void Dispose( bool disposing )
		{
			if( disposing && components != null )
				components.Dispose();
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			this.controlZbierkaZoznam1 = new CM.UI.controlZbierkaZoznam();
			this.btnCancel = new MAIN.UI.EPObutton();
			this.btnOK = new MAIN.UI.EPObutton();
			this.SuspendLayout();
			// 
			// controlZbierkaZoznam1
			// 
			this.controlZbierkaZoznam1.BackColor = System.Drawing.Color.Black;
			this.controlZbierkaZoznam1.ID = 0;
			this.controlZbierkaZoznam1.IdMenu = 0;
			this.controlZbierkaZoznam1.Location = new System.Drawing.Point(6, 21);
			this.controlZbierkaZoznam1.Name = "controlZbierkaZoznam1";
			this.controlZbierkaZoznam1.ShowDatabaseControl = true;
			this.controlZbierkaZoznam1.Size = new System.Drawing.Size(784, 424);
			this.controlZbierkaZoznam1.TabIndex = 14;
			this.controlZbierkaZoznam1.TableMoney = null;
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
			this.btnCancel.Caption = "Zrušiť";
			this.btnCancel.Color = System.Drawing.Color.Empty;
			this.btnCancel.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
			this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnCancel.Image = null;
			this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnCancel.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnCancel.Info = null;
			this.btnCancel.Location = new System.Drawing.Point(666, 423);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Ratio = 25;
			this.btnCancel.RectangleTextBox = false;
			this.btnCancel.Size = new System.Drawing.Size(60, 22);
			this.btnCancel.TabIndex = 17;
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
			this.btnOK.Color = System.Drawing.Color.Empty;
			this.btnOK.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
			this.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnOK.Image = null;
			this.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnOK.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnOK.Info = null;
			this.btnOK.Location = new System.Drawing.Point(730, 423);
			this.btnOK.Name = "btnOK";
			this.btnOK.Ratio = 25;
			this.btnOK.RectangleTextBox = false;
			this.btnOK.Size = new System.Drawing.Size(60, 22);
			this.btnOK.TabIndex = 16;
			this.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnOK.UseBackColorSame = false;
			this.btnOK.UseRectangle = true;
			this.btnOK.useResolution = false;
			this.btnOK.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnOK_myClick);
			// 
			// frmZbierkaZoznam
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Caption = "Zoznam všetkých záznamov";
			this.ClientSize = new System.Drawing.Size(798, 455);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.controlZbierkaZoznam1);
			this.Name = "frmZbierkaZoznam";
			this.Ratio = 5;
			this.Text = "Zoznam všetkých záznamov";
			this.Load += new System.EventHandler(this.frmZbierkaZoznam_Load);
			this.Controls.SetChildIndex(this.controlZbierkaZoznam1, 0);
			this.Controls.SetChildIndex(this.btnOK, 0);
			this.Controls.SetChildIndex(this.btnCancel, 0);
			this.ResumeLayout(false);
		}
	}
}
