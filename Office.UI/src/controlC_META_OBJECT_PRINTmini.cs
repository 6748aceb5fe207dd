/*
 * A user control that lists stored file records in a grid and moves files between disk and
 * storage. LoadData reads the whole table into myTable, binds its DefaultView to the grid and
 * hands both to the search bar, which filters that view. Moving the current cell stores the row's
 * ID and file name in pID and pFileNanme, and cell edits, delete, download-open and synchronize
 * all act on those two fields. Adding, uploading and dropping files each end by calling LoadData,
 * so the grid is rebuilt from storage. Delete instead removes only the grid row.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using System.IO;
using MAIN.UI;

namespace Office.UI
{
    public partial class controlC_META_OBJECT_PRINTmini : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// Bit values of DragEventArgs.KeyState: 4 is Shift, 8 is Ctrl and 32 is Alt, tested with a
        /// bitwise AND in the drag-over handler.
        /// </summary>
        const int ALT = 32;
        const int CTRL = 8;
        const int SHIFT = 4;

        /// <summary>
        /// Full table from the last load; myView is its DefaultView and is both the grid's data
        /// source and the target of the search filter.
        /// </summary>
        System.Data.DataTable myTable;
        System.Data.DataView myView;

        /// <summary>
        /// ID and file name of the current row, refreshed by the current-cell handler.
        /// </summary>
        private int pID;
        private string pFileNanme;

        public controlC_META_OBJECT_PRINTmini()
        {
            InitializeComponent();
        }


        public void LoadData()
        {
            // The guard keeps the designer from querying storage when it hosts the control.
            if (!this.DesignMode)
            {

                try
                {
                    O.STORAGE.CORE.CCORE.CMETA_OBJECT_PRINT cmetaObj = new O.STORAGE.CORE.CCORE.CMETA_OBJECT_PRINT();

                    myTable = cmetaObj.SELECTDATA();
                    myView = myTable.DefaultView;

                    epOgrid1.DataSource = myView;


                    controlF1.myTable = myTable;
                    controlF1.myGrid = epOgrid1;

                    // Selects and scrolls to the last row. With no rows the index is -1, so this
                    // throws and the catch skips the rest of the block, including the record
                    // count.
                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;

                    controlF1.controlPocetZaznamov1.Celkom = myView.Count;


                }
                catch
                {

                }


                // Kept in its own try so a failure in the first block does not stop these steps.
                try
                {

                    epOgrid1.Rows[epOgrid1.Rows.Count - 1].Selected = true;
                    epOgrid1.FirstDisplayedScrollingRowIndex = epOgrid1.Rows.Count - 1;

                    epOgrid1.CurrentCell = epOgrid1.Rows[epOgrid1.Rows.Count - 1].Cells["METAOBJECT"];


                }
                catch (Exception)
                { }

                // The grid's FormName is set to this control's name instead of the designer's
                // "Form1" before LoadGridSettings is called.
                epOgrid1.FormName = this.Name;
                epOgrid1.LoadGridSettings();



            }
        }

        /// <summary>
        /// Writes back only the edited cell. The record is built from pID, so it relies on the
        /// current-cell handler having already stored this row's ID. Only the listed columns are
        /// handled. A null cell value makes ToString throw, and the empty catch then drops the
        /// edit.
        /// </summary>
        private void epOgrid1_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            O.STORAGE.CORE.CCORE.CMETA_OBJECT_PRINT cmetaObj = new O.STORAGE.CORE.CCORE.CMETA_OBJECT_PRINT(pID.ToString());
            cmetaObj.FLUSH = true;

            try
            {
                if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAOBJECT")
                    cmetaObj.METAOBJECT = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANAME")
                    cmetaObj.METANAME = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAFILE")
                    cmetaObj.METAFILE = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METATYPE")
                    cmetaObj.METATYPE = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAVERSION")
                    cmetaObj.METAVERSION = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();

                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METADATETIME")
                    cmetaObj.METADATETIME = Convert.ToDateTime(epOgrid1[e.ColumnIndex, e.RowIndex].Value);
                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE1")
                    cmetaObj.METANOTE1 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE2")
                    cmetaObj.METANOTE2 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE3")
                    cmetaObj.METANOTE3 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
                else if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METANOTE4")
                    cmetaObj.METANOTE4 = epOgrid1[e.ColumnIndex, e.RowIndex].Value.ToString();
            }
            catch
            { }

        }



        private void epOgrid1_CurrentCellChanged(object sender, EventArgs e)
        {
            try
            {
                // The grid index is zero-based and the counter is one-based, so the third row
                // (index 2) shows as 3. With no current row this throws and nothing below it runs.
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;

                // pID and pFileNanme follow the current row, and the edit, delete and synchronize
                // actions all act on them. If the conversion throws, the empty catch then leaves
                // the old values in place.
                pID = Convert.ToInt32(epOgrid1["ID_META", epOgrid1.CurrentRow.Index].Value);
                pFileNanme = Convert.ToString(epOgrid1["METAFILE", epOgrid1.CurrentRow.Index].Value);

                lblFile.Text = pFileNanme;
            }
            catch
            { }

        }



        private void controlC_META_OBJECT_PRINTmini_Load(object sender, EventArgs e)
        {
            LoadData();
        }



        private void controlF1_OnFindChanged(object sender, string e)
        {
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
        /// The new ID is one above the current maximum, so a maximum of 41 gives 42. The whole
        /// table is then reloaded so the new row shows up.
        /// </summary>
        private void AddRecord()
        {
            O.STORAGE.CORE.CCORE.CMETA_OBJECT_PRINT cmetaObj = new O.STORAGE.CORE.CCORE.CMETA_OBJECT_PRINT();

            cmetaObj.ID_META = cmetaObj.maxID_META + 1;
            cmetaObj.ADD();

            LoadData();

        }

        private void DelRecord()
        {
            // Called first so that pID matches the selected row before the confirmation and the
            // delete.
            epOgrid1_CurrentCellChanged(null, null);
            if (epOgrid1.CurrentRow == null)
                return;


            // Only Cancel and No stop the delete. Any other result goes on.
            DialogResult result = MAIN.UI.MessageBox.Show("Chcete zmazať záznam?", MAIN.UI.msgboxLORVATRO.dlg.YesNo);

            if (result == DialogResult.Cancel)
                return;

            if (result == DialogResult.No)
                return;

            O.STORAGE.CORE.CCORE.CMETA_OBJECT_PRINT cmetaObj = new O.STORAGE.CORE.CCORE.CMETA_OBJECT_PRINT(Convert.ToString(pID));

            // The grid row is removed only when the delete reports success, which avoids a full
            // reload.
            if (cmetaObj.DELETE())
            {
                epOgrid1.Rows.RemoveAt(epOgrid1.CurrentRow.Index);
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
        /// The empty second argument and this control's name are passed to UploadFile. The drop
        /// handler passes a fixed label in that second place.
        /// </summary>
        private void Upload()
        {
            string fileName;
            DialogResult result;

            result = this.openFileDialog1.ShowDialog();


            if (result == DialogResult.OK)
            {
                fileName = this.openFileDialog1.FileName;

                O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT icmeta = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT();
                icmeta.UploadFile(fileName, "", this.Name);

                LoadData();

            }


        }


        private void Download()
        {
            string sSourse, sTarget;

            // The current row's stored file name becomes the default name in the save dialog. With
            // no current row this line throws.
            string fileName = Convert.ToString(epOgrid1["METAFILE", this.epOgrid1.CurrentRow.Index].Value);

            sSourse = fileName;

            this.saveFileDialog1.FileName = sSourse;
            DialogResult result;
            result = this.saveFileDialog1.ShowDialog();
            if (result == DialogResult.OK)
            {
                // sSourse is reused to hold the chosen target path. It is passed by ref, so
                // DownloadFile may change it before it is opened below.
                sSourse = this.saveFileDialog1.FileName;

            }
            else
            {
                return;
            }

            O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT icmeta = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT();

            Boolean b = icmeta.DownloadFile(fileName,ref sSourse, DateTime.Now);


            if (b)
            {

                result = MAIN.UI.MessageBox.Show("Chcete otvoriť súbor?", MAIN.UI.msgboxLORVATRO.dlg.YesNo);

                if (result == DialogResult.Yes)
                {

                    // Synchronize works on pID and pFileNanme, not on the downloaded path, and
                    // runs only when a file exists at that path.
                    if (File.Exists(sSourse))
                    {
                        Synchronize();
                    }
                    try
                    {
                        Process.Start(sSourse);

                    }
                    catch (Exception ex)
                    {
                        MAIN.UI.MessageBox.Show(ex.Message, MAIN.UI.msgboxLORVATRO.dlg.OK);
                    }

                }

            }
            else
            {
                MAIN.UI.MessageBox.Show("Error downloading file", MAIN.UI.msgboxLORVATRO.dlg.Error);
            }
        }
        /// <summary>
        /// pFileNanme is passed by ref, so this call may replace the stored name that the
        /// double-click handler opens afterwards.
        /// </summary>
        private void Synchronize()
        {
            O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT icmeta = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT();

            icmeta.SynchronizeFile(pID, ref pFileNanme, true, true);

        }






        private void openFileDialog1_FileOk(object sender, System.ComponentModel.CancelEventArgs e)
        {

        }

        private void epOgrid1_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // Reacts only to a column bound to METAFILEORIG. It synchronizes first so that
            // Process.Start gets the name as it stands after the ref call.
            if (epOgrid1.Columns[e.ColumnIndex].DataPropertyName == "METAFILEORIG")
            {
                Synchronize();
                Process.Start(pFileNanme);
                return;
            }

        }

        private void epOgrid1_DragDrop(object sender, DragEventArgs e)
        {
            O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT icmeta = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_PRINT();

            // Ignores drags that carry no file list.
            if (!e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                return;
            }

            string[] allFile;

            allFile = ((string[])e.Data.GetData(DataFormats.FileDrop));

            foreach (string fileLocation in allFile)
            {
                // Paths that are neither an existing directory nor an existing file are skipped,
                // and the other files are still handled.
                if (!Directory.Exists(fileLocation) && (!File.Exists(fileLocation)))
                {
                    continue;
                }

                try
                {
                    // Files are uploaded only when the effect chosen during drag-over is Link.
                    if (e.Effect == DragDropEffects.Link)
                    {

                        icmeta.UploadFile(fileLocation, "MiniDiar", this.Name);
                    }
                }
                catch (IOException)
                {
                    MAIN.UI.MessageBox.Show("Failed to perform the specified operation:\n\n", MAIN.UI.msgboxLORVATRO.dlg.OK);
                }
            }
            // Reloads once after the loop, not once per file.
            LoadData();

        }

        private void epOgrid1_DragOver(object sender, DragEventArgs e)
        {
            if (!e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                e.Effect = DragDropEffects.None;
                return;
            }


            // Effects are tested in order: Shift with Move allowed, then Ctrl with Copy allowed,
            // then Move allowed, then anything else. For example, KeyState 9 (left button plus
            // Ctrl) gives 9 AND 8 = 8, so the Ctrl branch sets Link if Copy is allowed.
            if (((e.KeyState & SHIFT) == SHIFT) && ((e.AllowedEffect & DragDropEffects.Move) == DragDropEffects.Move))
            {
                e.Effect = DragDropEffects.Link;
            }
            else if (((e.KeyState & CTRL) == CTRL) && ((e.AllowedEffect & DragDropEffects.Copy) == DragDropEffects.Copy))
            {
                e.Effect = DragDropEffects.Link;
            }
            else if ((e.AllowedEffect & DragDropEffects.Move) == DragDropEffects.Move)
            {
                // Move is kept only when the file list is empty. Any non-empty list changes it to
                // Link, which is what the drop handler needs before it uploads.
                e.Effect = DragDropEffects.Move;

                string[] allFile = ((string[])e.Data.GetData(DataFormats.FileDrop));

                if (allFile.Length > 0)
                    e.Effect = DragDropEffects.Link;
            }
            else
                e.Effect = DragDropEffects.Link;
        }

        private void zmenaStĺpcovToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The column dialog reports each visibility change through the handler below, which
            // applies it by column index.
            frmColumns _frm = new frmColumns(epOgrid1, this.Name);
            DialogResult _result;
            _frm.OnVisibleChangedView += new VisibleChangedView(this.frmColumns_OnVisibleChangedView);
            _result = _frm.ShowDialog();

        }


        private void frmColumns_OnVisibleChangedView(object sender, int Column, bool ColumnState)
        {
            epOgrid1.Columns[Column].Visible = ColumnState;

        }

        private void controlF1_OnFindChanged_1(object sender, string e)
        {
            try
            {
                // The filter string from the search bar is applied to the bound view. A filter
                // expression the view cannot parse throws, and the user sees the "nothing found"
                // message.
                myView.RowFilter = e;

                controlF1.controlPocetZaznamov1.Celkom = myView.Count;
                // When the filter matches nothing there is no current row and this throws, so the
                // same message appears, but the total has already been updated to 0.
                controlF1.controlPocetZaznamov1.Aktualne = epOgrid1.CurrentRow.Index + 1;

            }
            catch (Exception)
            {
                MAIN.UI.MessageBox.Show("Nič nenájdené", MAIN.UI.msgboxLORVATRO.dlg.OK);
            }
        }
    }
}
