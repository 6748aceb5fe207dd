/*
 * Modal detail window for one money item. The constructor keeps the ID and both pictures, then
 * replaces the designer captions with localized ones. On Load the form passes them to
 * controlZbierka1 in a fixed order: IdMoney first, then LoadData with the images, then
 * adjustCulture.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using MAIN.UI;
using System.Globalization;
using System.Resources;
using MAIN.VAR;

namespace CM.UI
{
	public class frmZbierka2 : MAIN.UI.frmUI
	{
		private System.ComponentModel.IContainer components = null;
		private Image pImage1;
		private Image pImage2;
		private int pIdMoney;
		
		ResourceManager rm;
		CultureInfo culture;
		private controlZbierka controlZbierka1;
		private EPObutton btnCancel;
		
		public frmZbierka2(int IdMoney, Image Image1, Image Image2)
		{
			InitializeComponent();
			this.pIdMoney = IdMoney;
			this.pImage1 = Image1;
			this.pImage2 = Image2;
			
			rm = new System.Resources.ResourceManager("CM.UI.cmUI", typeof(frmZbierka2).Assembly);
	
			// adjust culture
			this.Text = rm.GetString("frmZbierka2", MAIN.VAR.SharedVariables.Culture);
			// Runs after InitializeComponent, so the resource text replaces the designer caption.
			this.btnCancel.Caption  = rm.GetString("btnCancel", MAIN.VAR.SharedVariables.Culture);
		}
	
		private void btnClose_myClick(object sender, System.EventArgs e)
		{
			Close();
		}

		private void frmZbierka2_Load(object sender, System.EventArgs e)
		{
			// Ziska data a zobrazi v controlZbierka1
			this.controlZbierka1.IdMoney = this.pIdMoney;
			// IdMoney is assigned before this call, so the control loads data for the right item.
			this.controlZbierka1.LoadData(pImage1, pImage2);
			controlZbierka1.adjustCulture();
		}
		
		protected override void Dispose( bool disposing )
		{
			if( disposing && components != null )
				components.Dispose();
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			this.btnCancel = new MAIN.UI.EPObutton();
			this.controlZbierka1 = new CM.UI.controlZbierka();
			this.SuspendLayout();
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
			this.btnCancel.Caption = "Zavrieť";
			this.btnCancel.Color = System.Drawing.Color.Empty;
			this.btnCancel.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
			this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnCancel.Image = null;
			this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnCancel.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnCancel.Info = null;
			this.btnCancel.Location = new System.Drawing.Point(683, 405);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Ratio = 25;
			this.btnCancel.RectangleTextBox = false;
			this.btnCancel.Size = new System.Drawing.Size(75, 24);
			this.btnCancel.TabIndex = 15;
			this.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnCancel.UseBackColorSame = false;
			this.btnCancel.UseRectangle = true;
			this.btnCancel.useResolution = false;
			this.btnCancel.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnClose_myClick);
			// 
			// controlZbierka1
			// 
			this.controlZbierka1.AktualPrice = "...";
			this.controlZbierka1.BackColor = System.Drawing.Color.Black;
			this.controlZbierka1.Code = null;
			this.controlZbierka1.Country = null;
			this.controlZbierka1.Creator = null;
			this.controlZbierka1.DatumZaobstaranie = "...";
			this.controlZbierka1.Design = null;
			this.controlZbierka1.IdMoney = 0;
			this.controlZbierka1.Image1 = null;
			this.controlZbierka1.Image2 = null;
			this.controlZbierka1.Img1 = null;
			this.controlZbierka1.Img2 = null;
			this.controlZbierka1.Kvalita = "...";
			this.controlZbierka1.Location = new System.Drawing.Point(6, 27);
			this.controlZbierka1.Name = "controlZbierka1";
			this.controlZbierka1.Nominal = null;
			this.controlZbierka1.Pocet = "...";
			this.controlZbierka1.Poznamka = "";
			this.controlZbierka1.PurchasingPrice = "...";
			this.controlZbierka1.Size = new System.Drawing.Size(752, 372);
			this.controlZbierka1.TabIndex = 14;
			this.controlZbierka1.Valid = null;
			this.controlZbierka1.Zaobstaranie = "...";
			this.controlZbierka1.ZiskaneOd = "...";
			// 
			// frmZbierka2
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Caption = "Zbierka detail";
			this.ClientSize = new System.Drawing.Size(770, 441);
			this.Controls.Add(this.controlZbierka1);
			this.Controls.Add(this.btnCancel);
			this.Name = "frmZbierka2";
			this.Ratio = 5;
			this.Text = "Zbierka detail";
			this.Load += new System.EventHandler(this.frmZbierka2_Load);
			this.Controls.SetChildIndex(this.btnCancel, 0);
			this.Controls.SetChildIndex(this.controlZbierka1, 0);
			this.ResumeLayout(false);
		}
	}
}
