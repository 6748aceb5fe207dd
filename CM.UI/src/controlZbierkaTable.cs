/*
 * Stacks controlZbierka controls vertically in a one-column scrolling table. AddZbierka puts each
 * control in a new bottom row whose height matches the control, and DeleteZbierka empties the
 * table.
 */
using System.Windows.Forms;
using System.Resources;
using MAIN.UI;
using MAIN.VAR;
using System.Drawing;

namespace CM.UI
{
	public class controlZbierkaTable : UserControl
	{
		private TableLayoutPanel tableLayoutZbierka;
		
		protected override void Dispose( bool disposing )
		{
			if( disposing && components != null )
				components.Dispose();
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			tableLayoutZbierka = new TableLayoutPanel();
			SuspendLayout();
			// 
			// tableLayoutZbierka
			// 
			tableLayoutZbierka.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
 			tableLayoutZbierka.AutoScroll = true;
			tableLayoutZbierka.BackColor = Color.Black;
			tableLayoutZbierka.ColumnCount = 1;
			tableLayoutZbierka.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
			tableLayoutZbierka.Location = new Point(3, 41);
			tableLayoutZbierka.Name = "tableLayoutZbierka";
			tableLayoutZbierka.RowCount = 2;
			tableLayoutZbierka.RowStyles.Add(new RowStyle(SizeType.Absolute, 15F));
			tableLayoutZbierka.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
			tableLayoutZbierka.Size = new Size(667, 60);
			tableLayoutZbierka.TabIndex = 0;
			// 
			// controlZbierkaTable
			// 
			AutoScaleDimensions = new SizeF(6F, 13F);
			AutoScaleMode = AutoScaleMode.Font;
			BackColor = Color.Black;
			Controls.Add(tableLayoutZbierka);
			Name = "controlZbierkaTable";
			Size = new Size(673, 104);
			ResumeLayout(false);
		}
	
		private System.ComponentModel.IContainer components = null;
		
		public controlZbierkaTable()
		{
			InitializeComponent();
		}
		
		
		public void AddZbierka(controlZbierka zb)
		{
			// The row count grows first so the control lands in the new last row; for example, the
			// initial two rows become three, and it goes into row 2.
			this.tableLayoutZbierka.RowCount ++;
			
			this.tableLayoutZbierka.Controls.Add(zb,0,tableLayoutZbierka.RowCount-1);
			tableLayoutZbierka.Dock = DockStyle.Fill;
			tableLayoutZbierka.RowStyles.Add(new RowStyle(SizeType.Absolute, zb.Height));
		}
		
		public void DeleteZbierka()
		{
			// Controls, row styles and row count are cleared together, so the next AddZbierka
			// starts at row 0.
			tableLayoutZbierka.Controls.Clear();
			tableLayoutZbierka.RowStyles.Clear();
			tableLayoutZbierka.RowCount =0;
		}
		
		
	}
}
