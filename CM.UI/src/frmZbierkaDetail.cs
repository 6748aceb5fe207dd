/*
 * Dialog showing one collection item. The constructor stores an id and two images. On Load, these
 * are passed to the embedded controlZbierka, which loads its data and then adjusts its culture.
 * The close button only closes the form.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using MAIN.UI;
using System.Resources;
using MAIN.VAR;

namespace CM.UI
{
	public class frmZbierkaDetail : MAIN.UI.frmUI
	{
		private System.ComponentModel.IContainer components = null;
		private Image pImage1;
		private Image pImage2;
		private int pIdMoney;
		private controlZbierka controlZbierka1;
		private EPObutton btnZavriet;
		
		public frmZbierkaDetail(int IdMoney, Image Image1, Image Image2)
		{
			InitializeComponent();
			this.pIdMoney = IdMoney;
			this.pImage1 = Image1;
			this.pImage2 = Image2;
		}
		private void btnZavriet_myClick(object sender, System.EventArgs e)
		{
			Close();
		}

		private void frmZbierkaDetail_Load(object sender, System.EventArgs e)
		{
			// Ziska data a zobrazi v controlZbierka1
			this.controlZbierka1.IdMoney = this.pIdMoney;
			// IdMoney is assigned before LoadData so the control no longer holds its designer
			// default of -1.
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
			this.controlZbierka1 = new CM.UI.controlZbierka();
			this.btnZavriet = new MAIN.UI.EPObutton();
			this.SuspendLayout();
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
			this.controlZbierka1.IdMoney = -1;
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
			this.controlZbierka1.Size = new System.Drawing.Size(757, 376);
			this.controlZbierka1.TabIndex = 14;
			this.controlZbierka1.Valid = null;
			this.controlZbierka1.Zaobstaranie = "...";
			this.controlZbierka1.ZiskaneOd = "...";
			// 
			// btnZavriet
			// 
			this.btnZavriet.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnZavriet.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
			this.btnZavriet.Caption = "Zavrieť";
			this.btnZavriet.Color = System.Drawing.Color.Empty;
			this.btnZavriet.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
			this.btnZavriet.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnZavriet.Image = null;
			this.btnZavriet.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnZavriet.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnZavriet.Info = null;
			this.btnZavriet.Location = new System.Drawing.Point(703, 410);
			this.btnZavriet.Name = "btnZavriet";
			this.btnZavriet.Ratio = 25;
			this.btnZavriet.RectangleTextBox = false;
			this.btnZavriet.Size = new System.Drawing.Size(60, 22);
			this.btnZavriet.TabIndex = 16;
			this.btnZavriet.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnZavriet.UseBackColorSame = false;
			this.btnZavriet.UseRectangle = true;
			this.btnZavriet.useResolution = false;
			this.btnZavriet.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnZavriet_myClick);
			// 
			// frmZbierkaDetail
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Caption = "Zbierka detail";
			this.ClientSize = new System.Drawing.Size(770, 441);
			this.Controls.Add(this.btnZavriet);
			this.Controls.Add(this.controlZbierka1);
			this.Name = "frmZbierkaDetail";
			this.Ratio = 5;
			this.Text = "Zbierka detail";
			this.Load += new System.EventHandler(this.frmZbierkaDetail_Load);
			this.Controls.SetChildIndex(this.controlZbierka1, 0);
			this.Controls.SetChildIndex(this.btnZavriet, 0);
			this.ResumeLayout(false);

		}
	}
}
