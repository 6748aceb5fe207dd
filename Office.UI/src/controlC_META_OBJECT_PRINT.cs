/*
 * A user control that lists print-template records in a grid and lets the user add, delete, edit,
 * upload, download and open them. LoadData fetches a DataTable through iCMETA_OBJECT_PRINT, binds
 * its DefaultView to the grid and gives table and grid to controlF1, whose search text later
 * becomes the view's RowFilter. Changes of the current cell store that row's ID_META and METAFILE
 * in pID and pFileNanme, and cell edits, delete, synchronize and open all read those two fields,
 * so they act on the row that was last made current. Uploads from the dialog and from drag and
 * drop reload the grid afterwards, while download saves a copy and can open it.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using O.STORAGE.CORE.CCORE;
using MAIN.UI;
using MAIN.VAR;
using O.STORAGE.CORE;
using O.SS;
using O.STORAGE.CODEBOOK;
using System.IO;
using System.Diagnostics;
using MessageBox = MAIN.UI.MessageBox;

namespace Office.UI
{
    public partial class controlC_META_OBJECT_PRINT : UserControl
    {
        public controlC_META_OBJECT_PRINT()
        {
            InitializeComponent();
            
        }

        /// <summary>
        /// Rebuilds the binding from scratch on every call: on Load, on refresh, after adding,
        /// after an upload and after a drop. The DesignMode guard keeps the designer from querying
        /// storage.
        /// </summary>
        public void LoadData()
        {
            if (!this.DesignMode)
            {
                // Any exception while loading or binding is swallowed without a message.
                try
                {

                    O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT icMETA = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT();

                    myTable = icMETA.LoadData();
                    myView = myTable.DefaultView;
                    epOgrid1.DataSource = myView;
            
                    controlF1.myTable = myTable;
                    controlF1.myGrid = epOgrid1;
                    // Selects and scrolls to the last row. On an empty table Rows.Count - 1 is -1,
                    // so the indexer throws, the catch absorbs it, and the counter assignment
                    // below is skipped.
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;
                    controlF1.controlPocetZaznamov1.Celkom = myView.Count;

                }
                catch
                {

                }
                // The selection is repeated in its own try so that CurrentCell is still set when
                // the block above failed after binding. Setting CurrentCell to the METAOBJECT cell
                // raises CurrentCellChanged, which loads pID and pFileNanme for the last row.
                try
                {
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;
                    epOgrid1.CurrentCell = epOgrid1.Rows[epOgrid1.Rows.Count - 1].Cells["METAOBJECT"];

                }
                catch (Exception ) { }

                // FormName is replaced with this control's Name before LoadGridSettings runs, so
                // that call sees this name rather than the designer value "Form1".
                epOgrid1.FormName = this.Name;
                epOgrid1.LoadGridSettings();
              

            }//if (!this.DesignMode)

        }

        /// <summary>
        /// Maps the edited column's DataPropertyName to the matching property of a
        /// CMETA_OBJECT_PRINT built from pID, with FLUSH set before the property is assigned. pID
        /// comes from the last CurrentCellChanged. Columns with no branch, such as METAEDITOR or
        /// METAUPDATEDATE, set nothing.
        /// </summary>
        private void epOgrid1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            CMETA_OBJECT_PRINT CMETA_OBJECT = new CMETA_OBJECT_PRINT(pID.ToString());
            CMETA_OBJECT.FLUSH = true;
            if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAOBJECT")
            {
                CMETA_OBJECT.METAOBJECT = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANAME")
            {
                CMETA_OBJECT.METANAME = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAFILE")
            {
                try
                {
                    CMETA_OBJECT.METAFILE = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
                }
                catch { }
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METATYPE")
            {
                CMETA_OBJECT.METATYPE = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAVERSION")
            {
                CMETA_OBJECT.METAVERSION = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METADATETIME")
            {
                // A cleared date cell holds DBNull and leaves the stored date as it was. The other
                // branches call ToString on Value, which throws on a null cell. Only the METAFILE
                // branch swallows that.
                if (!Convert.IsDBNull(epOgrid1[e.ColumnIndex, e.RowIndex].Value))
                {
                    CMETA_OBJECT.METADATETIME = Convert.ToDateTime(epOgrid1[e.ColumnIndex, e.RowIndex].Value);
                }
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE1")
            {
                CMETA_OBJECT.METANOTE1 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE2")
            {
                CMETA_OBJECT.METANOTE2 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE3")
            {
                CMETA_OBJECT.METANOTE3 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE4")
            {
                CMETA_OBJECT.METANOTE4 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METADIR")
            {
                CMETA_OBJECT.METADIR = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAFILEORIG")
            {
                CMETA_OBJECT.METAFILEORIG = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METADIRORIG")
            {
                CMETA_OBJECT.METADIRORIG = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }

        }

        /// <summary>
        /// Keeps pID and pFileNanme in step with the current row and shows its 1-based position in
        /// the counter; for example, the third row gives 3. When no row is current, CurrentRow is
        /// null and the catch leaves both fields holding the previous row's values. DelRecord also
        /// calls this directly with null arguments.
        /// </summary>
        private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
        {
            try
            {
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;
                pID = Convert.ToInt32(epOgrid1["ID_META",epOgrid1.CurrentRow.Index].Value);
                pFileNanme = Convert.ToString(epOgrid1["METAFILE", epOgrid1.CurrentRow.Index].Value);
                
            }
            catch
            {
            }
        }

        private void controlC_META_OBJECT_PRINT_Load(object sender, EventArgs e)
        {
            LoadData();
        }

        /// <summary>
        /// The text from controlF1 is used as a DataView RowFilter expression. An invalid
        /// expression throws and shows "Nič nenájdené.". The same message appears when the filter
        /// leaves no rows: Celkom is already updated, but CurrentRow is null on the next line.
        /// </summary>
        private void controlF1_OnFindChanged(object sender, string e)
        {
            try
            {
                myView.RowFilter = e;
                controlF1.controlPocetZaznamov1.Celkom = myView.Count;
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;
            }
            catch (Exception )
            {
                MessageBox.Show("Nič nenájdené.", msgboxLORVATRO.dlg.Error);
            }


        }

        private void controlDatabase1_OnMinus(object sender, EventArgs e)
        {
            DelRecord();
        }

        private void controlDatabase1_OnPlus(object sender, EventArgs e)
        {
            AddRecord();
        }

        /// <summary>
        /// The new ID is maxID_META + 1, read from a freshly created CMETA_OBJECT_PRINT. ADD is
        /// then called and the grid is reloaded.
        /// </summary>
        private void AddRecord()
        {
            CMETA_OBJECT_PRINT cmetaObj = new CMETA_OBJECT_PRINT();

            cmetaObj.ID_META = cmetaObj.maxID_META + 1;
            cmetaObj.ADD();
            LoadData();
            
        }

        /// <summary>
        /// Refreshes pID from the current row first, because the delete object is built from pID.
        /// Returns without asking when no row is current.
        /// </summary>
        private void DelRecord()
        {
            epOgrid1_CurrentCellChanged(null, null);
            if (epOgrid1.CurrentRow == null)
            {
                return;
            }

            DialogResult result = MessageBox.Show("Chcete zmazať záznam?", msgboxLORVATRO.dlg.YesNo);
            if (result == DialogResult.Cancel)
            {

            }
            else if (result == DialogResult.No)
            {
                return;
            }
            else
            {
                // When DELETE returns true, only the grid row is removed, with no reload. When it
                // returns false, the grid is left unchanged.
                CMETA_OBJECT_PRINT cmetaObj = new CMETA_OBJECT_PRINT(Convert.ToString(pID));
                if (cmetaObj.DELETE())
                {
                    epOgrid1.Rows.RemoveAt(epOgrid1.CurrentRow.Index);
                }
            }

        }

        private void controlDatabase1_OnRefresh(object sender, EventArgs e)
        {
            LoadData();
        }

        private void epOgrid1_KeyDown(object sender, KeyEventArgs e)
        {
        }

        private void epOgrid1_onIns(object sender, EventArgs e)
        {
            AddRecord();
        }

        private void epOgrid1_onDel(object sender, EventArgs e)
        {
            DelRecord();
        }

        private void controlF1_Load(object sender, EventArgs e)
        {

        }

        private void btnUpload_myClick(object sender, EventArgs e)
        {
            Upload();
        }

        private void btnDownload_myClick(object sender, EventArgs e)
        {
            Download();
        }

        private void btnApply_myClick(object sender, EventArgs e)
        {
            Synchronize();
        }
        private void btnUpload_Load(object sender, EventArgs e)
        {

        }
        /// <summary>
        /// The chosen path goes to UploadFile with an empty second argument and this control's
        /// Name, whereas a drop passes "MiniDiar". Cancelling the dialog does nothing.
        /// </summary>
        private void Upload()
        {
             string ffile;
            DialogResult ff = openFileDialog1.ShowDialog();
            if (ff == DialogResult.OK)
            {
                ffile = openFileDialog1.FileName;
                iCMETA_OBJECT_PRINT icmeta = new iCMETA_OBJECT_PRINT();
                icmeta.UploadFile(ffile, "", this.Name);

                LoadData();
            }
 
        }
        /// <summary>
        /// SourceFile is the current row's METAFILE and also the save dialog's starting path. A
        /// missing current row or an empty value makes the path calls throw, and the outer catch
        /// shows the message.
        /// </summary>
        private void Download()
        {
            string ffile;
            string SourceFile;
            try
            {
                SourceFile = Convert.ToString(epOgrid1["METAFILE", epOgrid1.CurrentRow.Index].Value);
                ffile = SourceFile;

                // When the stored directory is not present on this machine, the suggestion becomes
                // the bare file name under C:\. For example, a bare "a.rtf" has an empty directory
                // part, which does not exist, so it yields "C:\a.rtf".
                if (Directory.Exists(Path.GetDirectoryName(ffile)) == false)
                {
                    ffile = "C:\\" + Path.GetFileName(ffile);
                }
                saveFileDialog1.FileName = ffile;
                DialogResult ff = saveFileDialog1.ShowDialog();
                if (ff == DialogResult.OK)
                {
                    ffile = saveFileDialog1.FileName;
                }
                else
                {
                    return;
                }
                iCMETA_OBJECT_PRINT icmeta = new iCMETA_OBJECT_PRINT();
                // ffile is passed by ref, so DownloadFile may replace the chosen path. The
                // File.Exists check and Process.Start below use whatever value it leaves there.
                bool download = icmeta.DownloadFile(SourceFile, ref ffile, DateTime.Now);
                if (download)
                {
                    DialogResult YesNo = MessageBox.Show("Chcete otvoriť súbor?", msgboxLORVATRO.dlg.YesNo);
                    if (YesNo == DialogResult.Yes)
                    {
                        // Synchronize runs only if a file now exists at ffile, and its returned
                        // name is ignored here. Process.Start then opens ffile with the shell's
                        // associated program, and its own catch keeps a launch failure from
                        // reaching the outer handler.
                        if (File.Exists(ffile))
                        {
                            Synchronize();
                        }
                        try
                        {
                            System.Diagnostics.Process.Start(ffile);
                        }
                        catch (System.Exception amError)
                        {
                            MessageBox.Show(amError.Message, msgboxLORVATRO.dlg.Error);
                        }

                    }
                }
                else
                {
                    MessageBox.Show("Error downloading file", msgboxLORVATRO.dlg.Error);
                }
            }
            
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, msgboxLORVATRO.dlg.Error);
            }
        }
        /// <summary>
        /// Passes pID and pFileNanme by ref to SynchronizeFile, so the stored file name can be
        /// replaced, and returns the resulting value. The cell double-click handler opens exactly
        /// that returned path.
        /// </summary>
        private string Synchronize()
        {
            iCMETA_OBJECT_PRINT icmeta = new iCMETA_OBJECT_PRINT();
            icmeta.SynchronizeFile(pID, ref pFileNanme, true, true);
            return pFileNanme;
        }

        private void openFileDialog1_FileOk(object sender, CancelEventArgs e)
        {

        }

        private void epOgrid1_DoubleClick(object sender, EventArgs e)
        {
        }

        private void epOgrid1_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // The non-short-circuit | evaluates both comparisons. Either METAFILE or METAFILEORIG
            // triggers a synchronize and then opens the returned path.
            if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAFILE" |
                epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAFILEORIG")
            {
                //Jsa súbor(file)
                try
                {
                    string ff = Synchronize();
                    System.Diagnostics.Process.Start(ff);
                }
                catch (System.Exception amError)
                {
                    MessageBox.Show(amError.Message, msgboxLORVATRO.dlg.Error);
                }
            }

        }

        /// <summary>
        /// Opens frmColumns for the grid. Its OnVisibleChangedView event reaches the handler below,
        /// which shows or hides a column by its index.
        /// </summary>
        private void ToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DialogResult result;
            frmColumns columns = new frmColumns(epOgrid1, this.Name);
            columns.OnVisibleChangedView += new VisibleChangedView(frmColumns_OnVisibleChangedView);
            result = columns.ShowDialog();
        }

        private void frmColumns_OnVisibleChangedView(object sender, int Column, bool ColumnState)
        {
            epOgrid1.Columns[Column].Visible = ColumnState;
        }
        /// <summary>
        /// Handles FileDrop data only. Paths that are neither an existing file nor an existing
        /// directory are skipped. A path is uploaded only when e.Effect is Link, which DragOver
        /// sets for nearly every file drop. An IOException is reported for that path and the loop
        /// moves on, other exception types are not caught here, and the grid is reloaded once after
        /// the loop.
        /// </summary>
        private void epOgrid1_DragDrop(object sender, DragEventArgs e)
        {
            iCMETA_OBJECT_PRINT icmeta = new iCMETA_OBJECT_PRINT();
            string[] fileList;
            if (e.Data.GetDataPresent(DataFormats.FileDrop) == false)
            {
                return;
            }
            fileList = (string[])e.Data.GetData(DataFormats.FileDrop);
            foreach (String s in fileList)
            {
                bool IsDir = System.IO.Directory.Exists(s);
                bool IsFile = System.IO.File.Exists(s);
                if (IsDir == false && IsFile == false)
                {
                    continue;
                }
                try
                {
                    if (e.Effect == DragDropEffects.Link)
                    {
                        icmeta.UploadFile(s, "MiniDiar", this.Name);
                    }
                }
                catch (IOException iex)
                {
                    MessageBox.Show("Failed to perform the specified operation:\n\n" + iex.Message, msgboxLORVATRO.dlg.Error);
                    continue;
                }
            }
            LoadData();
        }
        private void epOgrid1_DragOver(object sender, DragEventArgs e)
        {
            if (e.Data.GetDataPresent(DataFormats.FileDrop) == false)
            {
                e.Effect = DragDropEffects.None;
                return;

            }
            // KeyState bits 4 and 8 are the Shift and Ctrl keys, the same values as the SHIFT and
            // CTRL constants in the designer part. Every file drop ends as Link except one case:
            // Move is allowed, neither modifier branch matched, and the dropped list is empty, so
            // Move remains. Non-file data gets None.
            if (((e.KeyState & 4) == 4) && ((e.AllowedEffect & DragDropEffects.Move) == DragDropEffects.Move))
            {

                e.Effect = DragDropEffects.Link;


            }
            else if (((e.KeyState & 8) == 8) && ((e.AllowedEffect & DragDropEffects.Copy) == DragDropEffects.Copy))
            {

                e.Effect = DragDropEffects.Link;


            }
            else if ((e.AllowedEffect & DragDropEffects.Move) == DragDropEffects.Move)
            {
                e.Effect = DragDropEffects.Move;
                string[] files = (string[])e.Data.GetData(DataFormats.FileDrop);
                if (files.Length > 0)
                    e.Effect = DragDropEffects.Link;
            }
            else
            {
                e.Effect = DragDropEffects.Link;

            }
        }

        /// <summary>
        /// The string raised by the grid's OnColumnChange becomes controlF1's DefaultValue, which
        /// the designer initializes to "Súbor".
        /// </summary>
        private void epOgrid1_OnColumnChange(object sender, string e)
        {
            controlF1.DefaultValue = e;
        }
    }
}
