/*
 * A WinForms panel that shows and edits one money record from the collection store, keyed by
 * pIdMoney. Values arrive in two ways: property setters that fill the boxes and pictures, or
 * LoadData, which reads the record itself. btnSave_Click reads the record again, copies in the
 * edited boxes and updates it. pIdMoney must be set, through the constructor or IdMoney, before
 * LoadData or Save. adjustCulture relabels the captions, and SelectComponent and UnSelectComponent
 * switch the background colour.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Resources;
using System.Windows.Forms;
using System.Threading;
using MAIN.VAR;
using MAIN.UI;
using RENRERA.STORAGE;
using RENRERA.STORAGE.CZB;

namespace CM.UI
{
    /// <summary>
    /// The fields prefixed lbl split into two kinds: Label captions, and borderless black TextBoxes
    /// that hold the values. Because those value fields are TextBoxes, users can edit them.
    /// </summary>
    public class controlZbierka : System.Windows.Forms.UserControl
    {
        private System.Windows.Forms.Label lblValid;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.PictureBox pictureBox2;
        private System.Windows.Forms.Label lblDate;
        private System.Windows.Forms.Label lblAktualPrice;
        private System.Windows.Forms.Label lblPrice;
        private System.Windows.Forms.Label lblCountr;
        private System.Windows.Forms.Label lblKv;
        private System.Windows.Forms.Label lblPocet;
        private System.Windows.Forms.Label lblPreviousOwner;
        private System.Windows.Forms.TextBox txtPoznamka;
        private System.Windows.Forms.Button btnSave;
        /// <summary>
        /// These are editable TextBoxes despite the lbl prefix. Only lblPocetKusov, lblCountry,
        /// lblActualPrice, lblPuchasingPrice and lblNominalValue, plus txtPoznamka, are read back
        /// by the save button.
        /// </summary>
        private System.Windows.Forms.TextBox lblCountry;
        private System.Windows.Forms.TextBox lblPlatnost;
        private System.Windows.Forms.TextBox lblKvalita;
        private System.Windows.Forms.TextBox lblPocetKusov;
        private System.Windows.Forms.TextBox lblActualPrice;
        private System.Windows.Forms.TextBox lblPuchasingPrice;
        private System.Windows.Forms.TextBox lblZaobstaranie;
        private System.Windows.Forms.TextBox lblZiskaneOd;
        private System.Windows.Forms.TextBox lblNominalValue;
        private System.Windows.Forms.Label lblInfo;
        private System.Windows.Forms.Label lblPozn;
        /// <summary>
        /// Both colours are set only by the constructor that takes an id, and both selection
        /// methods depend on them.
        /// </summary>
        private System.Drawing.Color myBackgroundSelected ;
        private System.Drawing.Color myBackground;
        
        /// <summary>
        /// These are backing copies for the properties that keep their own value. A copy is not
        /// refreshed when the user edits the box or when LoadData writes that box directly.
        /// </summary>
        private string pImg1;
        private string pImg2;
        private string pNominal;
        private string pCreator;
        private string pCountry;
        private string pDesign;
        private string pValid;
        private string pCode;
        private System.Drawing.Image  pImage1;
        private System.Drawing.Image  pImage2;
        /// <summary>
        /// This is the record key used by LoadData and btnSave_Click. It is 0 when the
        /// parameterless constructor is used and IdMoney is never set.
        /// </summary>
        private int pIdMoney;
        /// <summary>
        /// rm is created afresh on each adjustCulture call and is read only there.
        /// </summary>
        private ResourceManager rm;
        
        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Nothing in this class assigns components, so it stays null and only base.Dispose
            // does work here.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code
        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
		private void InitializeComponent()
		{
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(controlZbierka));
            this.lblValid = new System.Windows.Forms.Label();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.pictureBox2 = new System.Windows.Forms.PictureBox();
            this.lblDate = new System.Windows.Forms.Label();
            this.lblAktualPrice = new System.Windows.Forms.Label();
            this.lblPrice = new System.Windows.Forms.Label();
            this.lblCountr = new System.Windows.Forms.Label();
            this.lblKv = new System.Windows.Forms.Label();
            this.lblPocet = new System.Windows.Forms.Label();
            this.lblPreviousOwner = new System.Windows.Forms.Label();
            this.txtPoznamka = new System.Windows.Forms.TextBox();
            this.btnSave = new System.Windows.Forms.Button();
            this.lblCountry = new System.Windows.Forms.TextBox();
            this.lblPlatnost = new System.Windows.Forms.TextBox();
            this.lblKvalita = new System.Windows.Forms.TextBox();
            this.lblPocetKusov = new System.Windows.Forms.TextBox();
            this.lblActualPrice = new System.Windows.Forms.TextBox();
            this.lblPuchasingPrice = new System.Windows.Forms.TextBox();
            this.lblZaobstaranie = new System.Windows.Forms.TextBox();
            this.lblZiskaneOd = new System.Windows.Forms.TextBox();
            this.lblNominalValue = new System.Windows.Forms.TextBox();
            this.lblInfo = new System.Windows.Forms.Label();
            this.lblPozn = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).BeginInit();
            this.SuspendLayout();
            // 
            // lblValid
            // 
            this.lblValid.ForeColor = System.Drawing.Color.White;
            this.lblValid.Location = new System.Drawing.Point(127, 76);
            this.lblValid.Name = "lblValid";
            this.lblValid.Size = new System.Drawing.Size(76, 14);
            this.lblValid.TabIndex = 3;
            this.lblValid.Text = "Platnosť";
            this.lblValid.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblValid.MouseMove += new System.Windows.Forms.MouseEventHandler(this.label4_MouseMove);
            // 
            // pictureBox1
            // 
            this.pictureBox1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(64)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))));
            this.pictureBox1.InitialImage = null;
            this.pictureBox1.Location = new System.Drawing.Point(17, 101);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(273, 120);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictureBox1.TabIndex = 4;
            this.pictureBox1.TabStop = false;
            this.pictureBox1.WaitOnLoad = true;
            this.pictureBox1.MouseLeave += new System.EventHandler(this.pictureBox1_MouseLeave);
            this.pictureBox1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.pictureBox1_MouseMove);
            this.pictureBox1.Click += new System.EventHandler(this.pictureBox1_Click);
            // 
            // pictureBox2
            // 
            this.pictureBox2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(64)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))));
            this.pictureBox2.InitialImage = null;
            this.pictureBox2.Location = new System.Drawing.Point(296, 101);
            this.pictureBox2.Name = "pictureBox2";
            this.pictureBox2.Size = new System.Drawing.Size(280, 120);
            this.pictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictureBox2.TabIndex = 5;
            this.pictureBox2.TabStop = false;
            this.pictureBox2.WaitOnLoad = true;
            this.pictureBox2.MouseLeave += new System.EventHandler(this.pictureBox2_MouseLeave);
            this.pictureBox2.MouseMove += new System.Windows.Forms.MouseEventHandler(this.pictureBox2_MouseMove);
            this.pictureBox2.Click += new System.EventHandler(this.pictureBox2_Click);
            // 
            // lblDate
            // 
            this.lblDate.ForeColor = System.Drawing.Color.White;
            this.lblDate.Location = new System.Drawing.Point(457, 48);
            this.lblDate.Name = "lblDate";
            this.lblDate.Size = new System.Drawing.Size(101, 13);
            this.lblDate.TabIndex = 6;
            this.lblDate.Text = "Dátum zaobstarania";
            this.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblAktualPrice
            // 
            this.lblAktualPrice.ForeColor = System.Drawing.Color.White;
            this.lblAktualPrice.Location = new System.Drawing.Point(265, 48);
            this.lblAktualPrice.Name = "lblAktualPrice";
            this.lblAktualPrice.Size = new System.Drawing.Size(132, 13);
            this.lblAktualPrice.TabIndex = 7;
            this.lblAktualPrice.Text = "Aktuálna katalógová cena";
            this.lblAktualPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblPrice
            // 
            this.lblPrice.ForeColor = System.Drawing.Color.White;
            this.lblPrice.Location = new System.Drawing.Point(266, 76);
            this.lblPrice.Name = "lblPrice";
            this.lblPrice.Size = new System.Drawing.Size(129, 14);
            this.lblPrice.TabIndex = 8;
            this.lblPrice.Text = "Nákupná cena";
            this.lblPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblCountr
            // 
            this.lblCountr.ForeColor = System.Drawing.Color.White;
            this.lblCountr.Location = new System.Drawing.Point(14, 230);
            this.lblCountr.Name = "lblCountr";
            this.lblCountr.Size = new System.Drawing.Size(57, 13);
            this.lblCountr.TabIndex = 9;
            this.lblCountr.Text = "Krajina";
            this.lblCountr.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblKv
            // 
            this.lblKv.ForeColor = System.Drawing.Color.White;
            this.lblKv.Location = new System.Drawing.Point(3, 48);
            this.lblKv.Name = "lblKv";
            this.lblKv.Size = new System.Drawing.Size(56, 13);
            this.lblKv.TabIndex = 18;
            this.lblKv.Text = "Kvalita";
            this.lblKv.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblPocet
            // 
            this.lblPocet.ForeColor = System.Drawing.Color.White;
            this.lblPocet.Location = new System.Drawing.Point(115, 48);
            this.lblPocet.Name = "lblPocet";
            this.lblPocet.Size = new System.Drawing.Size(88, 13);
            this.lblPocet.TabIndex = 20;
            this.lblPocet.Text = "Počet kusov";
            this.lblPocet.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblPreviousOwner
            // 
            this.lblPreviousOwner.ForeColor = System.Drawing.Color.White;
            this.lblPreviousOwner.Location = new System.Drawing.Point(460, 77);
            this.lblPreviousOwner.Name = "lblPreviousOwner";
            this.lblPreviousOwner.Size = new System.Drawing.Size(98, 13);
            this.lblPreviousOwner.TabIndex = 22;
            this.lblPreviousOwner.Text = "Získané od";
            this.lblPreviousOwner.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblPreviousOwner.Click += new System.EventHandler(this.lblPreviousOwner_Click);
            // 
            // txtPoznamka
            // 
            this.txtPoznamka.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPoznamka.BackColor = System.Drawing.Color.Black;
            this.txtPoznamka.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtPoznamka.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.txtPoznamka.ForeColor = System.Drawing.Color.White;
            this.txtPoznamka.Location = new System.Drawing.Point(20, 273);
            this.txtPoznamka.Multiline = true;
            this.txtPoznamka.Name = "txtPoznamka";
            this.txtPoznamka.Size = new System.Drawing.Size(562, 47);
            this.txtPoznamka.TabIndex = 25;
            // 
            // btnSave
            // 
            this.btnSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSave.ForeColor = System.Drawing.Color.White;
            this.btnSave.Image = ((System.Drawing.Image)(resources.GetObject("btnSave.Image")));
            this.btnSave.Location = new System.Drawing.Point(591, 302);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(26, 27);
            this.btnSave.TabIndex = 26;
            this.btnSave.UseVisualStyleBackColor = true;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // lblCountry
            // 
            this.lblCountry.BackColor = System.Drawing.Color.Black;
            this.lblCountry.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblCountry.ForeColor = System.Drawing.Color.White;
            this.lblCountry.Location = new System.Drawing.Point(86, 230);
            this.lblCountry.Name = "lblCountry";
            this.lblCountry.Size = new System.Drawing.Size(400, 13);
            this.lblCountry.TabIndex = 27;
            this.lblCountry.Text = "...";
            // 
            // lblPlatnost
            // 
            this.lblPlatnost.BackColor = System.Drawing.Color.Black;
            this.lblPlatnost.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblPlatnost.ForeColor = System.Drawing.Color.White;
            this.lblPlatnost.Location = new System.Drawing.Point(209, 77);
            this.lblPlatnost.Name = "lblPlatnost";
            this.lblPlatnost.Size = new System.Drawing.Size(100, 13);
            this.lblPlatnost.TabIndex = 28;
            this.lblPlatnost.Text = "...";
            // 
            // lblKvalita
            // 
            this.lblKvalita.BackColor = System.Drawing.Color.Black;
            this.lblKvalita.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblKvalita.ForeColor = System.Drawing.Color.White;
            this.lblKvalita.Location = new System.Drawing.Point(65, 48);
            this.lblKvalita.Name = "lblKvalita";
            this.lblKvalita.Size = new System.Drawing.Size(100, 13);
            this.lblKvalita.TabIndex = 29;
            this.lblKvalita.Text = "...";
            // 
            // lblPocetKusov
            // 
            this.lblPocetKusov.BackColor = System.Drawing.Color.Black;
            this.lblPocetKusov.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblPocetKusov.ForeColor = System.Drawing.Color.White;
            this.lblPocetKusov.Location = new System.Drawing.Point(209, 48);
            this.lblPocetKusov.Name = "lblPocetKusov";
            this.lblPocetKusov.Size = new System.Drawing.Size(100, 13);
            this.lblPocetKusov.TabIndex = 30;
            this.lblPocetKusov.Text = "...";
            // 
            // lblActualPrice
            // 
            this.lblActualPrice.BackColor = System.Drawing.Color.Black;
            this.lblActualPrice.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblActualPrice.ForeColor = System.Drawing.Color.White;
            this.lblActualPrice.Location = new System.Drawing.Point(407, 47);
            this.lblActualPrice.Name = "lblActualPrice";
            this.lblActualPrice.Size = new System.Drawing.Size(100, 13);
            this.lblActualPrice.TabIndex = 31;
            this.lblActualPrice.Text = "...";
            // 
            // lblPuchasingPrice
            // 
            this.lblPuchasingPrice.BackColor = System.Drawing.Color.Black;
            this.lblPuchasingPrice.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblPuchasingPrice.ForeColor = System.Drawing.Color.White;
            this.lblPuchasingPrice.Location = new System.Drawing.Point(407, 77);
            this.lblPuchasingPrice.Name = "lblPuchasingPrice";
            this.lblPuchasingPrice.Size = new System.Drawing.Size(100, 13);
            this.lblPuchasingPrice.TabIndex = 32;
            this.lblPuchasingPrice.Text = "...";
            // 
            // lblZaobstaranie
            // 
            this.lblZaobstaranie.BackColor = System.Drawing.Color.Black;
            this.lblZaobstaranie.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblZaobstaranie.ForeColor = System.Drawing.Color.White;
            this.lblZaobstaranie.Location = new System.Drawing.Point(566, 48);
            this.lblZaobstaranie.Name = "lblZaobstaranie";
            this.lblZaobstaranie.Size = new System.Drawing.Size(100, 13);
            this.lblZaobstaranie.TabIndex = 33;
            this.lblZaobstaranie.Text = "...";
            // 
            // lblZiskaneOd
            // 
            this.lblZiskaneOd.BackColor = System.Drawing.Color.Black;
            this.lblZiskaneOd.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblZiskaneOd.ForeColor = System.Drawing.Color.White;
            this.lblZiskaneOd.Location = new System.Drawing.Point(566, 77);
            this.lblZiskaneOd.Name = "lblZiskaneOd";
            this.lblZiskaneOd.Size = new System.Drawing.Size(100, 13);
            this.lblZiskaneOd.TabIndex = 34;
            this.lblZiskaneOd.Text = "...";
            // 
            // lblNominalValue
            // 
            this.lblNominalValue.BackColor = System.Drawing.Color.Black;
            this.lblNominalValue.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.lblNominalValue.Font = new System.Drawing.Font("Microsoft Sans Serif", 15F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblNominalValue.ForeColor = System.Drawing.Color.White;
            this.lblNominalValue.Location = new System.Drawing.Point(24, 14);
            this.lblNominalValue.Name = "lblNominalValue";
            this.lblNominalValue.Size = new System.Drawing.Size(534, 23);
            this.lblNominalValue.TabIndex = 35;
            this.lblNominalValue.Text = "...";
            // 
            // lblInfo
            // 
            this.lblInfo.AutoSize = true;
            this.lblInfo.ForeColor = System.Drawing.Color.White;
            this.lblInfo.Location = new System.Drawing.Point(626, 309);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.Size = new System.Drawing.Size(46, 13);
            this.lblInfo.TabIndex = 36;
            this.lblInfo.Text = "Uložené";
            this.lblInfo.Visible = false;
            // 
            // lblPozn
            // 
            this.lblPozn.AutoSize = true;
            this.lblPozn.ForeColor = System.Drawing.Color.White;
            this.lblPozn.Location = new System.Drawing.Point(14, 252);
            this.lblPozn.Name = "lblPozn";
            this.lblPozn.Size = new System.Drawing.Size(57, 13);
            this.lblPozn.TabIndex = 37;
            this.lblPozn.Text = "Poznámka";
            // 
            // controlZbierka
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Black;
            this.Controls.Add(this.lblPozn);
            this.Controls.Add(this.lblInfo);
            this.Controls.Add(this.lblNominalValue);
            this.Controls.Add(this.lblZiskaneOd);
            this.Controls.Add(this.lblZaobstaranie);
            this.Controls.Add(this.lblPlatnost);
            this.Controls.Add(this.lblCountry);
            this.Controls.Add(this.btnSave);
            this.Controls.Add(this.txtPoznamka);
            this.Controls.Add(this.lblPreviousOwner);
            this.Controls.Add(this.lblPocet);
            this.Controls.Add(this.lblKv);
            this.Controls.Add(this.lblCountr);
            this.Controls.Add(this.lblPrice);
            this.Controls.Add(this.lblAktualPrice);
            this.Controls.Add(this.lblDate);
            this.Controls.Add(this.pictureBox2);
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.lblValid);
            this.Controls.Add(this.lblKvalita);
            this.Controls.Add(this.lblPocetKusov);
            this.Controls.Add(this.lblActualPrice);
            this.Controls.Add(this.lblPuchasingPrice);
            this.Name = "controlZbierka";
            this.Size = new System.Drawing.Size(697, 332);
            this.Load += new System.EventHandler(this.controlZbierka_Load);
            this.MouseLeave += new System.EventHandler(this.controlZbierka_MouseLeave);
            this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.controlZbierka_MouseMove);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

		}
		#endregion

        private System.ComponentModel.IContainer components = null;
        private string msg = "";

        /// <summary>
        /// With this constructor pIdMoney stays 0, so LoadData or Save would look up record 0
        /// unless IdMoney is set first.
        /// </summary>
        public controlZbierka()
		{
            InitializeComponent();
        }
        /// <summary>
        /// This must be called again after SharedVariables.Culture changes, since the labels are
        /// not updated on their own.
        /// </summary>
        public void adjustCulture()
        {
            try
            {
                // Labels are read from the CM.UI.cmUI resources for SharedVariables.Culture. If a
                // key is missing, GetString returns null and that label shows as empty. A missing
                // resource set raises an exception, which the catch shows in a message box,
                // leaving the Slovak designer texts in place.
                rm = new ResourceManager("CM.UI.cmUI", typeof(controlZbierka).Assembly);
                // Only the ten caption Labels are localized. The value boxes and the save button
                // keep their texts.
                lblKv.Text = rm.GetString("lblKv", MAIN.VAR.SharedVariables.Culture);
                lblValid.Text = rm.GetString("lblValid", MAIN.VAR.SharedVariables.Culture);
                lblPocet.Text = rm.GetString("lblPocet", MAIN.VAR.SharedVariables.Culture);
                lblAktualPrice.Text = rm.GetString("lblAktualPrice", MAIN.VAR.SharedVariables.Culture);
                lblPrice.Text = rm.GetString("lblPrice", MAIN.VAR.SharedVariables.Culture);
                lblDate.Text = rm.GetString("lblDate", MAIN.VAR.SharedVariables.Culture);
                lblPreviousOwner.Text = rm.GetString("lblPreviousOwner", MAIN.VAR.SharedVariables.Culture);
                lblCountr.Text = rm.GetString("lblCountr", MAIN.VAR.SharedVariables.Culture);
                lblPozn.Text = rm.GetString("lblPozn", MAIN.VAR.SharedVariables.Culture);
                lblInfo.Text = rm.GetString("lblInfo", MAIN.VAR.SharedVariables.Culture);
            }
            catch (System.Exception ex)
            {
                MAIN.UI.MessageBox.Show(ex.Message, msgboxLORVATRO.dlg.information);
            }
        }
        /// <summary>
        /// The id is stored before InitializeComponent. LoadData and the save button both read it
        /// to find the record in the store.
        /// </summary>
        public controlZbierka(int IdMoney1)
        {
            pIdMoney = IdMoney1;
            InitializeComponent();
            // Highlighting is only a shift from pure black to a very dark grey. The parameterless
            // constructor does not set either colour, so the colours stay at their default value
            // when that constructor is used.
            myBackgroundSelected  = System.Drawing.Color.FromArgb(10, 10, 10);
            myBackground = System.Drawing.Color.FromArgb(0,0,0);
        }
        /// <summary>
        /// Setting the id does not reload anything. Call LoadData afterwards, or the panel keeps
        /// showing the previous record while Save writes to the new id.
        /// </summary>
        public int IdMoney
        {
            set
            {
                pIdMoney = value ;
            }
            get
            {
                return pIdMoney;
            }
        }
        /// <summary>
        /// Image1 keeps its own reference. The getter keeps returning it even after Img1 later
        /// loads a different picture into pictureBox1.
        /// </summary>
        public  System.Drawing.Image  Image1
        {
            set
            {
                pImage1 = value;
                pictureBox1.Image  = pImage1;
            }
            get
            {
                return pImage1;
            }
        }
        /// <summary>
        /// This mirrors Image1 for pictureBox2. A later Img2 load or a LoadData call replaces what
        /// the box shows, but the getter still returns the old copy.
        /// </summary>
        public System.Drawing.Image   Image2
        {
            set
            {
                pImage2 = value;
                pictureBox2.Image = pImage2;
            }
            get
            {
                return pImage2;
            }
        }
        /// <summary>
        /// The properties from here on that have no backing field read and write the text boxes
        /// directly. Their getters therefore return whatever the user typed.
        /// </summary>
        public string Poznamka
        {
            set
            {
                txtPoznamka.Text = value;
            }
            get
            {
                return txtPoznamka.Text;
            }
        }
        /// <summary>
        /// DatumZaobstaranie and Zaobstaranie are identical accessors over the same box. Neither
        /// LoadData nor the save button touches that box.
        /// </summary>
        public string DatumZaobstaranie
        {
            set
            {
                lblZaobstaranie.Text = value;
            }
            get
            {
                return lblZaobstaranie.Text;
            }
        }
        /// <summary>
        /// ZiskaneOd is display only. LoadData does not fill it and the save button does not store
        /// it.
        /// </summary>
        public string ZiskaneOd
        {
            set
            {
                lblZiskaneOd.Text = value;
            }
            get
            {
                return lblZiskaneOd.Text;
            }
        }
        public string Zaobstaranie
        {
            set
            {
                lblZaobstaranie.Text = value;
            }
            get
            {
                return lblZaobstaranie.Text;
            }
        }
        /// <summary>
        /// The quality text is neither loaded by LoadData nor written by the save button, so edits
        /// to it are lost.
        /// </summary>
        public string Kvalita
        {
            set
            {
                lblKvalita.Text = value;
            }
            get
            {
                return lblKvalita.Text;
            }
        }
        /// <summary>
        /// The save button parses this text with Convert.ToInt16. For example, "3" is stored as 3,
        /// while "3 ks" makes the whole save fail.
        /// </summary>
        public string Pocet
        {
            set
            {
                lblPocetKusov.Text = value;
            }
            get
            {
                return lblPocetKusov.Text;
            }
        }
        public string Code
        {
            // Code, DatumZaobstaranie and Zaobstaranie all write to lblZaobstaranie. Whichever was
            // set last is what is shown and what DatumZaobstaranie or Zaobstaranie returns. Code's
            // getter returns only its own stored copy.
            set
            {
                pCode = value;
                lblZaobstaranie.Text = pCode;
            }
            get
            {
                return pCode;
            }
        }
        /// <summary>
        /// Both prices are plain text. The save button copies them to the record without any
        /// numeric check.
        /// </summary>
        public string AktualPrice
        {
            set
            {
                lblActualPrice.Text = value;
            }
            get
            {
                return lblActualPrice.Text;
            }
        }
        public string PurchasingPrice
        {
            set
            {
                lblPuchasingPrice.Text = value;
            }
            get
            {
                return lblPuchasingPrice.Text;
            }
        }
        /// <summary>
        /// Valid, Country and Nominal keep a stored copy. Their getters return that copy, not text
        /// the user edited in the box.
        /// </summary>
        public string Valid
        {
            // The validity text is shown in lblPlatnost, but the save button does not store it.
            set
            {
                pValid = value;
                lblPlatnost.Text = pValid;
            }
            get
            {
                return pValid;
            }
        }
        /// <summary>
        /// Design and Creator are only kept in fields. No control on the panel shows them.
        /// </summary>
        public string Design
        {
            set
            {
                pDesign = value;
            }
            get
            {
                return pDesign;
            }
        }
        /// <summary>
        /// LoadData writes lblCountry directly and leaves pCountry alone. After LoadData, this
        /// getter can therefore return a value different from the one on screen.
        /// </summary>
        public string Country
        {
            set
            {
                pCountry = value;
                lblCountry.Text = pCountry;
            }
            get
            {
                return pCountry;
            }
        }
        public string Creator
        {
            set
            {
                pCreator = value;
            }
            get
            {
                return pCreator;
            }
        }
        /// <summary>
        /// As with Country, LoadData sets lblNominalValue directly, so pNominal can lag behind the
        /// displayed nominal.
        /// </summary>
        public string Nominal
        {
            set
            {
                pNominal = value;
                lblNominalValue.Text = pNominal;
            }
            get
            {
                return pNominal;
            }
        }
        /// <summary>
        /// This works like Img1 for pictureBox2: the synchronous load replaces any Image set
        /// through Image2.
        /// </summary>
        public string Img2
        {
            set
            {
                pImg2 = value;
                pictureBox2.ImageLocation = pImg2;
            }
            get
            {
                return pImg2;
            }
        }
        public string Img1
        {
            // ImageLocation makes the PictureBox load the file or URL. With WaitOnLoad true the
            // load runs synchronously on the UI thread, and the loaded picture replaces any Image
            // set through Image1.
            set
            {
                pImg1 = value;
                pictureBox1.ImageLocation = pImg1;
            }
            get
            {
                return pImg1;
            }
        }
        /// <summary>
        /// These handlers are empty, so mouse movement and leaving the panel do not change the
        /// selection colour. Selection changes only through the public methods.
        /// </summary>
        private void controlZbierka_MouseMove(object sender, MouseEventArgs e)
        {
        }
        /// <summary>
        /// Only direct child controls are recoloured. Controls nested inside them keep their own
        /// background.
        /// </summary>
        public  void SelectComponent()
        {
            // The text boxes carry the designer's black background, so they are recoloured along
            // with the labels, and the whole panel shifts as one.
            foreach (System.Windows.Forms.Control ctr in (Controls))
           {
               ctr.BackColor = myBackgroundSelected;
           }
            this.BackColor = myBackgroundSelected;
        }
        /// <summary>
        /// myBackground equals the designer's black, so after unselecting the panel looks as it did
        /// before selection.
        /// </summary>
        public void UnSelectComponent()
        {
            foreach (System.Windows.Forms.Control ctr in (Controls))
           {
               ctr.BackColor = myBackground;
           }
            this.BackColor = myBackground;
        }

        private void controlZbierka_MouseLeave(object sender, System.EventArgs e)
        {

        }

        private void label1_MouseMove(object sender, MouseEventArgs e)
        {

        }

        private void label2_MouseMove(object sender, MouseEventArgs e)
        {

        }

        private void label3_MouseMove(object sender, MouseEventArgs e)
        {

        }

        /// <summary>
        /// InitializeComponent wires this to lblValid.MouseMove, and its body is empty, so hovering
        /// that caption has no effect.
        /// </summary>
        private void label4_MouseMove(object sender, MouseEventArgs e)
        {

        }

        /// <summary>
        /// The hand cursor marks the picture as clickable. MouseLeave restores the arrow.
        /// </summary>
        private void pictureBox1_MouseMove(object sender, MouseEventArgs e)
        {
            pictureBox1.Cursor = Cursors.Hand;
        }

        /// <summary>
        /// This is the same cursor handling as pictureBox1, paired with pictureBox2_MouseLeave.
        /// </summary>
        private void pictureBox2_MouseMove(object sender, MouseEventArgs e)
        {
            pictureBox2.Cursor = Cursors.Hand;
        }

        private void pictureBox1_MouseLeave(object sender, System.EventArgs e)
        {
            pictureBox1.Cursor = Cursors.Arrow;
        }

        private void pictureBox2_MouseLeave(object sender, System.EventArgs e)
        {
            pictureBox2.Cursor = Cursors.Arrow;

        }

        /// <summary>
        /// The enlarged view gets whatever the box currently shows. That is null if no picture has
        /// been set or loaded.
        /// </summary>
        private void pictureBox1_Click(object sender, System.EventArgs e)
        {
            // ShowDialog is modal, so this panel waits until the picture window is closed.
            frmZbierkaPicture frmZ = new frmZbierkaPicture();
            frmZ.ImageImage = pictureBox1.Image;
            frmZ.ShowDialog();

        }

        /// <summary>
        /// This is the same modal enlarged view as pictureBox1_Click, here for the second picture.
        /// </summary>
        private void pictureBox2_Click(object sender, System.EventArgs e)
        {
            frmZbierkaPicture frmZ = new frmZbierkaPicture();
            frmZ.ImageImage = pictureBox2.Image;
            frmZ.ShowDialog();
        }

        /// <summary>
        /// Load does nothing, so the panel shows the designer's "..." placeholders until the
        /// properties are set or LoadData is called.
        /// </summary>
        private void controlZbierka_Load(object sender, System.EventArgs e)
        {

        }
        /// <summary>
        /// Reads the record for pIdMoney fresh from the store. It refreshes only the note, count,
        /// country, prices and nominal value, plus the two given pictures. Any failure is shown in
        /// a message box, and the fields already assigned stay filled.
        /// </summary>
        public void LoadData(System.Drawing.Image Image1, System.Drawing.Image Image2)
        {
            try
            {

                // A new record object is created on each call. ID_MONEY is set before FILL because
                // FILL reads the record with that key.
                RENRERA.STORAGE.CZB.CZB_LIBARY_MONEY CLM = new CZB_LIBARY_MONEY ();
                CLM.ID_MONEY = pIdMoney ;
                CLM.FILL();
                CLM.FLUSH = false;

                txtPoznamka.Text = CLM.NOTE1;
                // The count is an integer in the record and becomes text here. The save button
                // converts it back with Convert.ToInt16.
                lblPocetKusov.Text = CLM.COUNT_MONEY.ToString();
                lblCountry.Text = CLM.COUNTRY;
                lblActualPrice.Text = CLM.AKTUAL_PRICE;
                lblPuchasingPrice.Text = CLM.PURCHASE_PRICE;
                lblNominalValue.Text = CLM.NOMINAL;
                // The pictures come from the caller, not from the record. Passing null clears a
                // box, and pImage1 and pImage2 are not updated.
                pictureBox1.Image = Image1;
                pictureBox2.Image =  Image2;
            }
            catch (System.Exception ex)
            {
                MAIN.UI.MessageBox.Show(ex.Message, msgboxLORVATRO.dlg.information);
            }
        }
        /// <summary>
        /// The record is loaded again before the edited fields are copied in. This way columns the
        /// panel does not show keep their stored values when UPDATE writes the row.
        /// </summary>
        private void btnSave_Click(object sender, System.EventArgs e)
        {
            try
            {

                // This follows the same fetch order as LoadData, so the object holds the stored
                // row before any box overwrites it.
                RENRERA.STORAGE.CZB.CZB_LIBARY_MONEY CLM = new CZB_LIBARY_MONEY();
                CLM.ID_MONEY = pIdMoney;
                CLM.FILL();
                CLM.FLUSH = false;

                // The note goes through ClassSharedFunctions.ConvertToString255 before it is
                // stored.
                CLM.NOTE1 = ClassSharedFunctions.ConvertToString255(txtPoznamka.Text);
                // Convert.ToInt16 throws on non-numeric text or on values outside -32768..32767.
                // An empty box gives a FormatException. The catch then reports the error and
                // nothing is updated.
                CLM.COUNT_MONEY = Convert.ToInt16(lblPocetKusov.Text);
                // Country, prices and nominal are copied exactly as typed. An empty box therefore
                // stores an empty string.
                CLM.COUNTRY = lblCountry.Text;
                CLM.AKTUAL_PRICE = lblActualPrice.Text;
                CLM.PURCHASE_PRICE = lblPuchasingPrice.Text;
                CLM.NOMINAL = lblNominalValue.Text;
                // The "saved" label only appears when UPDATE returns true.
                if (CLM.UPDATE() == true)
                {
                    lblInfo.Visible = true;
                    // Refresh forces the label to paint now. Without it the label would be hidden
                    // again before the UI thread drew it, because Sleep blocks the message loop.
                    lblInfo.Refresh();
                    // The label stays on screen for half a second, and the panel does not respond
                    // during that time.
                    System.Threading.Thread.Sleep(500);
                    // The label is hidden again before the handler returns. A failed UPDATE shows
                    // no message at all, because false does not throw.
                    lblInfo.Visible = false;

                }

            }
            catch (System.Exception ex)
            {
                MAIN.UI.MessageBox.Show(ex.Message, msgboxLORVATRO.dlg.information);
            }
        }

        /// <summary>
        /// This handler is empty, so clicking the "Získané od" caption does nothing.
        /// </summary>
        private void lblPreviousOwner_Click(object sender, EventArgs e)
        {

        }

	}
}
