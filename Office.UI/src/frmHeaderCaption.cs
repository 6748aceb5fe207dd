/*
 * Builds a small dialog with a caption box, a format combo and OK/Cancel buttons, prefilled from
 * the column's current header text and format. The OK handler finds this user's metadata row for
 * the column. It then loads that row, or prepares a new one if the row is still missing. It writes
 * the caption and format into the row, saves it by update or add, and closes with OK. Cancel
 * closes through its DialogResult and writes nothing.
 */
using System;
using System.Collections;
using System.Windows.Forms;

namespace Office.UI
{
    /// <summary>
    /// Edits a grid column's caption and format; on OK the caption and format are stored in
    /// META_OBJECT_DATAGRID for the form, grid, user and column.
    /// </summary>
    public class frmHeaderCaption : MAIN.UI.frmUI
    {
        public ComboBox comType = new ComboBox();
        private TextBox txtCaption = new TextBox();
        private Button btnOK = new Button(), btnCancel = new Button();
        private GridView pGrid;
        private string pColName, pFormName, pDataProperty;

        public frmHeaderCaption(GridView grid, string colName, string formName, string headerText,
            string dataPropertyName, string format, Hashtable captionLang)
        {
            pGrid = grid; pColName = colName; pFormName = formName; pDataProperty = dataPropertyName;
            Text = Caption = colName;
            ClientSize = new System.Drawing.Size(260, 110);
            txtCaption.SetBounds(10, 30, 240, 20); txtCaption.Name = "txtCaption"; txtCaption.Text = headerText;
            comType.SetBounds(10, 55, 240, 20); comType.Name = "comType";
            // Only comType.Text is stored, so a typed format that is not in this list is saved as
            // well.
            comType.Items.AddRange(new object[] { "Text", "N0", "N2", "C2", "d", "g" });
            comType.Text = format;
            btnOK.SetBounds(110, 82, 65, 23); btnOK.Text = "OK"; btnOK.Click += btnOK_Click;
            btnCancel.SetBounds(185, 82, 65, 23); btnCancel.Text = "Cancel"; btnCancel.DialogResult = DialogResult.Cancel;
            Controls.AddRange(new Control[] { txtCaption, comType, btnOK, btnCancel });
        }

        public string ColumnCaption
        {
            get { return txtCaption.Text; }
            set { txtCaption.Text = value; }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID obj = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID();
            int num = obj.FindColumn(pFormName, pGrid.Name, O.STORAGE.CORE.SharedVariables.UserID, pColName);
            // A user without a layout gets the whole grid's layout first, as the column chooser stores it,
            // since the grid is then built from this user's rows alone.
            if (num <= 0)
            {
                using (frmColumns all = new frmColumns(pGrid, pFormName)) all.Save();
                num = obj.FindColumn(pFormName, pGrid.Name, O.STORAGE.CORE.SharedVariables.UserID, pColName);
            }
            obj = new O.STORAGE.CORE.CCORE.iCMETA_OBJECT_DATAGRID();
            // FILL loads the stored row, so fields not set below, such as the other language's
            // caption, keep their stored values on update.
            if (num > 0) { obj.ID_META_DATAGRID = num; obj.FILL(); }
            else
            {
                // A new row takes the next ID after the table's current maximum, so a maximum of
                // 41 gives 42.
                obj.ID_META_DATAGRID = obj.maxID_META_DATAGRID + 1;
                obj.NAMEFORM = pFormName; obj.NAMEDATAGRID = pGrid.Name; obj.NAMEGRIDCOLUMN = pColName;
                obj.ID_PERSON = O.STORAGE.CORE.SharedVariables.UserID; obj.METADATAPROPERTYNAME = pDataProperty;
                obj.COLSTATUS = 1;
            }
            // The caption goes into one field only: sk-SK writes the Slovak header, and every
            // other culture writes the English one.
            if (MAIN.VAR.SharedVariables.Culture.ToString() == "sk-SK")
                obj.METAHEADERTEXT = ColumnCaption;
            else
                obj.METAHEADERTEXT_ENG = ColumnCaption;
            obj.METATYPE = comType.Text;
            // num > 0 means a stored row was found and loaded, so it is updated; otherwise the
            // prepared row is added.
            if (num > 0) obj.UPDATE(); else obj.ADD();
            DialogResult = DialogResult.OK;
            Close();
        }
    }
}
