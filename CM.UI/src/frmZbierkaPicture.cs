using System.Drawing;
using System.Windows.Forms;

namespace CM.UI
{
	/// <summary>
	/// Shows one picture of a collection item enlarged (controlZbierka opens it on a click on a picture).
	/// </summary>
	public class frmZbierkaPicture : MAIN.UI.frmUI
	{
		private PictureBox pictureBox1;

		public frmZbierkaPicture()
		{
			pictureBox1 = new PictureBox();
			pictureBox1.Location = new Point(6, 27);
			pictureBox1.Size = new Size(588, 367);
			pictureBox1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			pictureBox1.BackColor = Color.Black;
			pictureBox1.SizeMode = PictureBoxSizeMode.Zoom;
			pictureBox1.Name = "pictureBox1";
			ClientSize = new Size(600, 400);
			Controls.Add(pictureBox1);
			Name = "frmZbierkaPicture";
			Caption = "Zbierka";
			Text = "Zbierka";
		}

		public Image ImageImage
		{
			set { pictureBox1.Image = value; }
			get { return pictureBox1.Image; }
		}
	}
}
