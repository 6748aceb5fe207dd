// Stand-in for the Crystal Reports viewer control (CrystalDecisions.Windows.Forms.CrystalReportViewer).
// The report renderer is not rebuilt: this control only shows which report file it was given.
using System.Windows.Forms;

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : Label
    {
        private object pReportSource;

        /// <summary>The report: a file path (or report object); its text is shown.</summary>
        public object ReportSource
        {
            get { return pReportSource; }
            set { pReportSource = value; Text = "Report: " + System.Convert.ToString(value); }
        }
    }
}
