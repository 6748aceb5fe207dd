/*
 * Runs a print dialog in which the user picks a report file for a named object, then fills, saves,
 * shows or opens that report. frmTlac hosts a report-list control: its OnReportChanged event and
 * the OK click write the chosen ID and path into private fields, and the report type sets which
 * option checkboxes are shown. cTlac.ShowDialog opens the form with copies of the caller's tables
 * and, on OK, branches on the file extension. .RTF files are filled from the tables, .XLS and .RPT
 * files get the tables saved, .RPT is shown in a viewer form, and other files are opened by the
 * shell. Before a non-.RPT file is opened, a dated copy can be made under a Doc folder and
 * recorded in an audit entry.
 */
using System;
using System.Data;
using System.Windows.Forms;

namespace Office.UI
{
    public partial class frmTlac : MAIN.UI.frmUI
    {
        /// <summary>
        /// The object name is only stored here; frmTlac_Load passes it to the list control, so it
        /// must be set before the form is shown.
        /// </summary>
        public frmTlac(string ObjectName)
        {
            InitializeComponent();
            pObjectName = ObjectName;
        }

        /// <summary>
        /// The control's current ID and File replace whatever OnReportChanged stored. Synchronize
        /// may then rewrite the path through its ref argument, so ReportName holds the synchronized
        /// path when ShowDialog returns OK.
        /// </summary>
        private void btnOK_myClick(object sender, EventArgs e)
        {
            pReportID = controlTlac1.ID;
            pReportName = controlTlac1.File;
            Synchronize();
            DialogResult = DialogResult.OK;
            Close();            
        }

        /// <summary>
        /// cTlac reads this after the dialog closes: when true, the unfilled report is opened and
        /// the column-list form is shown as well.
        /// </summary>
        public bool ZoznamStlpcov 
        { 
            set
	        {
                chboxZoznamStlpcov.Checked= value;
            }
        
            get
            {
                return chboxZoznamStlpcov.Checked;
            }
        }

        private void btnCancel_myClick(object sender, EventArgs e)
        {
            Close();
        }


        /// <summary>
        /// pReportName is passed by ref, so the call can replace the path the caller later reads.
        /// </summary>
        private void Synchronize()
        {
            O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT ec = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT();
            ec.SynchronizeFile(pReportID, ref pReportName, true, true);
        }

        /// <summary>
        /// e carries the report ID. Assigning eType also switches which option checkboxes are
        /// visible and checked.
        /// </summary>
        private void controlTlac1_OnReportChanged(object sender, int e, string report, string type)
        {
            pReportName = report;
            pReportID = e;
            eType = type;
        }

        /// <summary>
        /// cTlac seeds this from its Audit argument before showing the form, but picking a report
        /// can override it, because the eType setter sets this checkbox for RTF, EXCEL and WORD.
        /// </summary>
        public bool AuditUlozit
        {
            set
            {
                chboxAuditOsoba.Checked = value;
            }
            get
            {
                return chboxAuditOsoba.Checked;
            }
        }
        /// <summary>
        /// Written by OnReportChanged, the OK click, Synchronize and the ReportName setter; the
        /// last write before the dialog closes wins.
        /// </summary>
        private string pReportName;
        private int pReportID;
        private string pObjectName;
        private string pType;

        /// <summary>
        /// The value is upper-cased before comparison, so "excel" and "EXCEL" behave alike. For
        /// example, "excel" hides the column-list box, shows and checks print-all, and unchecks and
        /// hides the audit box. A type other than RTF, EXCEL or WORD leaves the checkboxes as they
        /// were.
        /// </summary>
        private string eType
        {
            get
            {
                return pType;
            }
            set
            {
                pType = value;
                pType = pType.ToUpper();
                if (pType == "RTF") { chboxZoznamStlpcov.Visible = true; cbBoxAll.Visible = false; chboxAuditOsoba.Checked=true;  chboxAuditOsoba.Visible = true; }
                else if (pType == "EXCEL") { chboxZoznamStlpcov.Visible = false; cbBoxAll.Visible = true; cbBoxAll.Checked=true; chboxAuditOsoba.Checked=false; chboxAuditOsoba.Visible = false; }
                else if (pType == "WORD") { chboxZoznamStlpcov.Visible = false; cbBoxAll.Visible = false; chboxAuditOsoba.Checked=true; chboxAuditOsoba.Visible = true; }
            }
        }

        /// <summary>
        /// ObjectName must be assigned before LoadData so the control loads the reports for that
        /// object.
        /// </summary>
        private void frmTlac_Load(object sender, EventArgs e)
        {
            controlTlac1.ObjectName = pObjectName;
            controlTlac1.LoadData();
            this.Caption = "Tlač " + pObjectName;
        }

        public bool PrintAll 
        { 
            set
	        {
                cbBoxAll.Checked = value;
            }
        
            get
            {
                return cbBoxAll.Checked;
            }
        }

        /// <summary>
        /// After OK this holds the selected (synchronized) path; cTlac chooses its processing from
        /// this path's extension.
        /// </summary>
        public string ReportName 
        { 
            set
	        {
                pReportName = value;
            }
        
            get
            {
                return pReportName;
            }
        }

        public int ReportID
        {
            set
            {
                pReportID = value;
            }

            get
            {
                return pReportID;
            }
        }

        private void btnZoznamStlpcov_myClick(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Checking the column-list option clears the audit option, and the handler below does the
        /// reverse, so a user click never leaves both checked.
        /// </summary>
        private void chboxZoznamStlpcov_myCheckedChanged(object sender, EventArgs e)
        {
            if (chboxZoznamStlpcov.checkState == true)
            {
                chboxAuditOsoba.Checked = false;
            }
        }

        private void chboxAuditOsoba_myCheckedChanged(object sender, EventArgs e)
        {
            if (chboxAuditOsoba.checkState == true) chboxZoznamStlpcov.Checked = false;
        }

        private void chboxZoznamStlpcov_Click(object sender, EventArgs e)
        {

        }

        private void chboxAuditOsoba_Click(object sender, EventArgs e)
        {

        }
    }

    public class cTlac
    {

        /// <summary>
        /// Folder of the executing assembly; ShowDialog appends Doc\&lt;Name&gt; to it for audit
        /// copies.
        /// </summary>
        string Directory = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
        
        public cTlac()
        { 
        
        }

        /// <summary>
        /// Name is both the form's object name and the audit subfolder name. Audit is the initial
        /// state of the audit checkbox.
        /// </summary>
        public void ShowDialog(string Name, string TableName, DataTable ImyTable, string IndexName, int IndexValue, DataTable ImyTable2,DataTable ImyTable3, bool Audit)
        {
            // Two separate copies of ImyTable are made, so filling or saving one does not change
            // the other or the caller's table.
            DataTable myTable=null;
            if (ImyTable != null) myTable = ImyTable.Copy();
            DataTable OrigTable = null;
            if (ImyTable != null) OrigTable = ImyTable.Copy();
            DataTable OrigTable3 = null;
            if (ImyTable3 != null) OrigTable3 = ImyTable3.Copy();
            // These are filled only by ReplaceRtfValues. For a non-RTF report they stay "" and 0,
            // so the audit copy below is skipped even when the audit box is checked.
            string Name_Osoba = "";
            int ID_Osoba = 0;
            string ReportName;
            frmTlac fTlac = new frmTlac(Name);
            fTlac.AuditUlozit = Audit;
            // The result is OK only through btnOK; Zavrieť and closing the window skip all
            // processing.
            DialogResult dlgRes = fTlac.ShowDialog();
            if (dlgRes == DialogResult.OK)
            {
                O.PRINT.Utils mUtils= new O.PRINT.Utils(O.PRINT.Utils.eAction.RTF);
                string zznam = "";
                // The extension is upper-cased, so ".rtf" also matches. ReplaceRtfValues returns
                // the path of the filled document and fills zznam, which is later handed to
                // frmZoznamStlpcov.
                if (System.IO.Path.GetExtension(fTlac.ReportName).ToUpper() == ".RTF")
                    ReportName = mUtils.ReplaceRtfValues(fTlac.ReportName, TableName, myTable, IndexValue.ToString(), ref zznam, ref Name_Osoba, ref ID_Osoba, OrigTable, OrigTable3);
                else
                    ReportName = fTlac.ReportName;
                // For .XLS and .RPT reports, the tables are written out before the report is
                // shown. A table with an empty TableName gets a fixed name instead: ImyTable's
                // copies become "1" (SaveTableMDB) and "2" (SaveTable), and ImyTable3's copy
                // becomes "3".
                if (System.IO.Path.GetExtension(fTlac.ReportName).ToUpper() == ".XLS"
                    | System.IO.Path.GetExtension(fTlac.ReportName).ToUpper() == ".RPT")
                {
                    O.PRINT.Utils nwUtils;
                    nwUtils= new O.PRINT.Utils(O.PRINT.Utils.eAction.RTF);
                    if (myTable != null)
                    {
                        if (myTable.TableName == "")
                            nwUtils.SaveTableMDB(myTable, "1", IndexName, IndexValue.ToString(), false, true, true);
                        else
                            nwUtils.SaveTableMDB(myTable, myTable.TableName, IndexName, IndexValue.ToString(), false, true, true);
                    }
                    if (OrigTable != null)
                    {
                        if (OrigTable.TableName == "")
                            nwUtils.SaveTable(OrigTable, "2", true, true);
                        else
                            nwUtils.SaveTable(OrigTable, OrigTable.TableName, true, true);
                    }
                    if (OrigTable3 != null)
                    {
                        if (OrigTable3.TableName == "")
                            nwUtils.SaveTable(OrigTable3, "3", true, true);
                        else
                            nwUtils.SaveTable(OrigTable3, OrigTable3.TableName, true, true);
                    }
                }
                // .RPT reports go only to the viewer form and never reach the audit copy. A load
                // or display error is reported in a message box.
                if (System.IO.Path.GetExtension(fTlac.ReportName).ToUpper() == ".RPT")
                {
                    frmZostava frmZ = new frmZostava();
                    try
                    {
                        frmZ.crv.ReportSource = ReportName;
                        frmZ.ShowDialog();
                    }
                    catch (Exception ex)
                    {
                        MAIN.UI.MessageBox.Show(ex.Message, MAIN.UI.msgboxLORVATRO.dlg.OK);
                    }
                }
                else
                {  
                    if (!fTlac.ZoznamStlpcov)
                    {
                        try
                        {
                            if (fTlac.AuditUlozit)
                            {                            
                                // For example, with Name "X" the folder becomes <assembly
                                // folder>\Doc\X; it is created if it does not already exist.
                                Directory =  Directory + "\\Doc\\" + Name;
                                if (System.IO.Directory.Exists(Directory)==false)
                                {
                                    System.IO.Directory.CreateDirectory(Directory);
                                }
                                if (Name_Osoba.Length > 0 && ID_Osoba > 0)
                                {
                                    // For a person named "A" and report.rtf, the copy is
                                    // Doc\X\A_report_<AktualnyDatum()>_.rtf. GetExtension keeps
                                    // the dot, hence the "_" before ".rtf". The copy overwrites an
                                    // existing file with the same name.
                                    string newDestination = Directory + "\\" + Name_Osoba + "_" + System.IO.Path.GetFileNameWithoutExtension(ReportName) + "_" + O.PRINT.Utils.AktualnyDatum() + "_" + System.IO.Path.GetExtension(ReportName);
                                    System.IO.File.Copy(ReportName, newDestination, true);
                                    ReportName = newDestination;                         
                                    O.STORAGE.CORE.CCORE.CMETA_AUDIT ea = new O.STORAGE.CORE.CCORE.CMETA_AUDIT();
                                    // The new audit ID is one above maxID_AUDIT, which is read
                                    // from a freshly created instance.
                                    ea.ID_AUDIT = ea.maxID_AUDIT + 1;
                                    ea.METADATETIME = System.DateTime.Now;
                                    ea.IDENTIFIKATOR = "ID_OSOBA";
                                    ea.METAEDITOR = O.STORAGE.CORE.SharedVariables.UserName;
                                    ea.METAPCUSER = System.Environment.UserName;
                                    ea.METAVALUE = Convert.ToInt32(ID_Osoba);
                                    ea.METAOBJECT = "controlOsoba2";
                                    ea.METAPC = System.Environment.MachineName;
                                    ea.METAFILE = newDestination;
                                    ea.ID_OSOBA = Convert.ToInt32(ID_Osoba);
                                    ea.ADD();
                                }
                            }
                            // The file is opened with its associated program; when an audit copy
                            // was made, the copy is opened, not the source.
                            System.Diagnostics.Process.Start(ReportName);
                            
                        }
                        catch (Exception ex)
                        {
                            MAIN.UI.MessageBox.Show(ex.Message, MAIN.UI.msgboxLORVATRO.dlg.OK);
                        }
                    }
                    else
                    {
                        try
                        {
                            // This discards the output of ReplaceRtfValues, so the selected report
                            // file itself is copied, audited and opened.
                            ReportName = fTlac.ReportName;
                            if (fTlac.AuditUlozit)
                            {
                                Directory = Directory + "\\Doc\\" + Name;
                                if (System.IO.Directory.Exists(Directory) == false)
                                {
                                    System.IO.Directory.CreateDirectory(Directory);
                                }
                                if (Name_Osoba.Length > 0 && ID_Osoba > 0)
                                {
                                    string newDestination = Directory + "\\" + Name_Osoba + "_" + System.IO.Path.GetFileNameWithoutExtension(ReportName) + "_" + O.PRINT.Utils.AktualnyDatum() + "_" + System.IO.Path.GetExtension(ReportName);
                                    System.IO.File.Copy(ReportName, newDestination, true);
                                    ReportName = newDestination;
                                    O.STORAGE.CORE.CCORE.CMETA_AUDIT ea = new O.STORAGE.CORE.CCORE.CMETA_AUDIT();
                                    ea.ID_AUDIT = ea.maxID_AUDIT + 1;
                                    ea.METADATETIME = System.DateTime.Now;
                                    ea.IDENTIFIKATOR = "ID_OSOBA";
                                    ea.METAEDITOR = O.STORAGE.CORE.SharedVariables.UserName;
                                    ea.METAPCUSER = System.Environment.UserName;
                                    ea.METAVALUE = Convert.ToInt32(ID_Osoba);
                                    ea.METAOBJECT = "controlOsoba2";
                                    ea.METAPC = System.Environment.MachineName;
                                    ea.METAFILE = newDestination;
                                    ea.ADD();
                                }
                            }
                            System.Diagnostics.Process.Start(ReportName);
                        }
                        catch (Exception ex)
                        {
                            MAIN.UI.MessageBox.Show(ex.Message, MAIN.UI.msgboxLORVATRO.dlg.OK);
                        }

                        // The column-list form is shown without blocking and made topmost after it
                        // appears. zznam is empty unless an RTF report was filled.
                        frmZoznamStlpcov fTlac2 = new frmZoznamStlpcov(zznam);
                        fTlac2.Show();
                        fTlac2.TopMost = true; 
                    }
                }
            }
        }
    }
}
