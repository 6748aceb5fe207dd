/*
 * A user control whose one label fills it and shows two counts as "current/total", such as "3/10".
 * Setting either count through its property keeps the other count and rewrites the label.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Office.UI
{
    /// <summary>Record counter shown as "current/total".</summary>
    public class controlPocetZaznamov : UserControl
    {
        public Label lblPocet = new Label();
        private int pAktualne, pCelkom;

        public controlPocetZaznamov()
        {
            lblPocet.Dock = DockStyle.Fill;
            lblPocet.TextAlign = ContentAlignment.MiddleCenter;
            Controls.Add(lblPocet);
            SetText(0, 0);
        }

        /// <summary>
        /// Both fields are stored before the label is written, so the getters always match the
        /// shown text.
        /// </summary>
        private void SetText(int a, int c) { pAktualne = a; pCelkom = c; lblPocet.Text = a + "/" + c; }
        public int Aktualne { get { return pAktualne; } set { SetText(value, pCelkom); } }
        public int Celkom { get { return pCelkom; } set { SetText(pAktualne, value); } }
    }
}
