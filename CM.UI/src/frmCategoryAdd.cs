/*
 * Dialog that adds a child category under a given parent menu entry. The constructor keeps the
 * parent's display name and id and localizes the captions, and loading shows the parent name. OK,
 * or Enter, writes a new menu record through CZB_LIBARY_MENU and closes with DialogResult.OK, so
 * the caller can then read the new id from CurrentId.
 */
using System;
using System.Data;
using System.Text;
using System.Windows.Forms;
using MAIN.UI;
using RENRERA.STORAGE.CZB;

namespace CM.UI
{
    public partial class frmCategoryAdd : MAIN.UI.frmUI
    {
        private string pParentCategory;
        private string pIdParentCategory;
        /// <summary>
        /// Holds the id given to the record saved by OK; it stays zero until then unless the caller
        /// sets CurrentId.
        /// </summary>
        private int pCurrentID;
        private System.Resources.ResourceManager rm;

        public frmCategoryAdd(string ParentCategory,string IdParentCategory)
        {
            InitializeComponent();
            pParentCategory = ParentCategory;
            pIdParentCategory = IdParentCategory;

            rm = new System.Resources.ResourceManager("CM.UI.cmUI", typeof(frmCategoryAdd).Assembly);
            this.btnOK.Caption = rm.GetString("btnOK", MAIN.VAR.SharedVariables.Culture);
            this.btnCancel.Caption = rm.GetString("btnCancel", MAIN.VAR.SharedVariables.Culture);
            this.lblOwnerCategory.Text = rm.GetString("lblOwnerCategory", MAIN.VAR.SharedVariables.Culture);
            this.lblNazov.Text = rm.GetString("lblNazov", MAIN.VAR.SharedVariables.Culture);
            this.Text = rm.GetString("frmCategoryAdd", MAIN.VAR.SharedVariables.Culture);
        }

        public int CurrentId
        {
            get { return pCurrentID; }
            set { pCurrentID = value; }
        }

        private void btnOK_myClick(object sender, EventArgs e)
        {
            CZB_LIBARY_MENU algm = new CZB_LIBARY_MENU();
            // The new id is one past the current maximum, e.g. a maximum of 41 gives 42.
            pCurrentID = algm.maxID_MENU + 1;
            algm.ID_MENU = pCurrentID;
            // A non-numeric parent id throws FormatException here, before anything is added.
            algm.ID_MENU_ROOT = Convert.ToInt32(pIdParentCategory);
            algm.TREE_CAPTION = txtNazov.Caption;
            algm.ADD();
            DialogResult = DialogResult.OK;
            this.Close();
        }

        private void btnCancel_myClick(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void frmCategoryAdd_Load(object sender, EventArgs e)
        {
            this.txtNazov.Focus();
            this.txtParentCategory.Text = pParentCategory;
        }

        private void frmCategoryAdd_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                // Passes a null sender and null args; the OK handler uses neither.
                btnOK_myClick(null, null);
            }
        }

    }
}
