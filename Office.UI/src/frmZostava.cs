/*
 * A plain report window whose only control is a Crystal Reports viewer that fills the form. The
 * form loads no report itself, so one must be given to the public crv.
 */
using System.Windows.Forms;

namespace Office.UI
{
    /// <summary>Shows a Crystal report (.RPT) file in the report viewer.</summary>
    public class frmZostava : MAIN.UI.frmUI
    {
        public CrystalDecisions.Windows.Forms.CrystalReportViewer crv = new CrystalDecisions.Windows.Forms.CrystalReportViewer();

        public frmZostava()
        {
            Text = Caption = "Zostava";
            ClientSize = new System.Drawing.Size(640, 480);
            crv.Name = "crv";
            crv.Dock = DockStyle.Fill;
            Controls.Add(crv);
        }
    }
}
