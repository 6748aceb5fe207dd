/*
 * A thin horizontal strip that flips an open/closed flag when either its background or its label
 * is clicked, then raises OnMyClick so the host can react. Change sets the label text from the
 * flag. It runs at construction, on Load and after every toggle. Hovering darkens the background
 * and leaving lightens it.
 */
namespace Office.UI
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    public class controlResizeV : UserControl
    {
        private bool pIsOpened = false;
        private Label label1;
        private IContainer components = null;

        public event MyClickV OnMyClick;

        public controlResizeV()
        {
            this.InitializeComponent();
            this.Change();
            // Keeps the strip pinned to the parent's bottom edge while stretching with its width.
            this.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.label1 = new Label();
            base.SuspendLayout();
            this.label1.AutoSize = true;
            this.label1.Font = new Font("Arial", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.label1.ForeColor = Color.Blue;
            this.label1.Location = new Point(0x112, 0);
            this.label1.Name = "label1";
            this.label1.Size = new Size(0x31, 14);
            this.label1.TabIndex = 0;
            this.label1.Text = "< Otvoriť";
            this.label1.Click += new EventHandler(this.label1_Click);
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = Color.FromArgb(0xcd, 0xcd, 0xcd);
            base.Controls.Add(this.label1);
            base.Name = "controlResizeV";
            base.Size = new Size(620, 14);
            base.Load += new EventHandler(this.controlResize_Load);
            base.Click += new EventHandler(this.controlResize_Click);
            base.MouseMove += new MouseEventHandler(this.controlResize_MouseMove);
            base.MouseLeave += new EventHandler(this.controlResize_MouseLeave);
            base.ResumeLayout(false);
            base.PerformLayout();
        }

        /// <summary>
        /// The setter does not call Change, so the label text only catches up on the next click or
        /// Load.
        /// </summary>
        public bool IsOpened
        {
            get
            {
                return this.pIsOpened;
            }
            set
            {
                this.pIsOpened = value;
            }
        }

        private void controlResize_MouseMove(object sender, MouseEventArgs e)
        {
            this.BackColor = Color.FromArgb(180, 180, 180);
        }

        private void controlResize_MouseLeave(object sender, EventArgs e)
        {
            this.BackColor = Color.FromArgb(200, 200, 200);
        }

        private void controlResize_Click(object sender, EventArgs e)
        {
            this.IsOpened = !this.IsOpened;
            this.Change();
            if (this.OnMyClick != null)
            {
                // Forwards the original sender, so subscribers receive either this control or the
                // label.
                this.OnMyClick(sender, e);
            }
        }

        private void Change()
        {
            if (this.IsOpened)
            {
                this.label1.Text = "<Zatvoriť";
            }
            if (!this.IsOpened)
            {
                this.label1.Text = ">Otvoriť";
            }
        }

        private void controlResize_Load(object sender, EventArgs e)
        {
            Point point = new Point();
            // Places the label's left edge at the midpoint, for example 310 for the designer width
            // of 620.
            point.X = Convert.ToInt16(base.Width / 2);
            point.Y = 0;
            this.label1.Location = point;
            this.Change();
        }

        private void label1_Click(object sender, EventArgs e)
        {
            this.IsOpened = !this.IsOpened;
            this.Change();
            if (this.OnMyClick != null)
            {
                // Same toggle-and-notify sequence as the background click, with the label as
                // sender.
                this.OnMyClick(sender, e);
            }
        }
    }
}
