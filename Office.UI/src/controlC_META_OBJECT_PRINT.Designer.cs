using O.STORAGE.CORE;
using O.STORAGE.CORE.CCORE;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;


namespace Office.UI
{
    partial class controlC_META_OBJECT_PRINT
    {
        private const int ALT = 32;
        private const int CTRL = 8;
        private const int SHIFT = 4;


        private GridView epOgrid1;
        private controlF controlF1;
        private controlDatabase controlDatabase1;

        private MAIN.UI.EPOcheckbox epOcheckbox1;
        private MAIN.UI.EPObutton btnSynchronizovat;

        private MAIN.UI.EPObutton btnUpload;
        private MAIN.UI.EPObutton btnDownload;
        private OpenFileDialog openFileDialog1;
        private SaveFileDialog saveFileDialog1;
        private DataGridViewTextBoxColumn ID_META;
        private DataGridViewTextBoxColumn METAOBJECT;
        private DataGridViewTextBoxColumn METANAME;
        private DataGridViewTextBoxColumn METAFILE;
        private DataGridViewComboBoxColumn METATYPE;
        private DataGridViewTextBoxColumn METAVERSION;
        private DataGridViewTextBoxColumn METAUPDATEDATE;
        private DataGridViewTextBoxColumn METACREATOR;
        private DataGridViewTextBoxColumn METANOTE1;
        private DataGridViewTextBoxColumn METANOTE2;
        private DataGridViewTextBoxColumn METANOTE3;
        private DataGridViewTextBoxColumn METANOTE4;
        private DataGridViewTextBoxColumn METAEDITOR;
        private DataGridViewTextBoxColumn METAWINUSER;
        private DataGridViewTextBoxColumn METAWINPC;
        private DataGridViewTextBoxColumn METADATETIME;
        private DataGridViewTextBoxColumn METADELETE;
        private DataGridViewTextBoxColumn METACREATEDATE;
        private DataGridViewTextBoxColumn METATICKS;
        private DataGridViewTextBoxColumn METADIR;
        private DataGridViewTextBoxColumn METAWINOS;


        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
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
            this.components = new System.ComponentModel.Container();
            DataGridViewCellStyle dataGridViewCellStyle1 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle2 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle3 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle4 = new DataGridViewCellStyle();
            this.epOcheckbox1 = new MAIN.UI.EPOcheckbox();
            this.btnSynchronizovat = new MAIN.UI.EPObutton();
            this.btnUpload = new MAIN.UI.EPObutton();
            this.btnDownload = new MAIN.UI.EPObutton();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.controlDatabase1 = new Office.UI.controlDatabase();
            this.epOgrid1 = new Office.UI.GridView();
            this.ID_META = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METAOBJECT = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METANAME = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METAFILE = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METATYPE = new System.Windows.Forms.DataGridViewComboBoxColumn();
            this.METAVERSION = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METAUPDATEDATE = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METACREATOR = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METANOTE1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METANOTE2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METANOTE3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METANOTE4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METAEDITOR = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METAWINUSER = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METAWINPC = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METADATETIME = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METADELETE = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METACREATEDATE = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METATICKS = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METADIR = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.METAWINOS = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.controlF1 = new Office.UI.controlF();
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).BeginInit();
            this.SuspendLayout();
            // 
            // epOcheckbox1
            // 
            this.epOcheckbox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.epOcheckbox1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.epOcheckbox1.Caption = "Všetko";
            this.epOcheckbox1.Checked = false;
            this.epOcheckbox1.Location = new System.Drawing.Point(864, 392);
            this.epOcheckbox1.Name = "epOcheckbox1";
            this.epOcheckbox1.Size = new System.Drawing.Size(83, 22);
            this.epOcheckbox1.TabIndex = 43;
            // 
            // btnSynchronizovat
            // 
            this.btnSynchronizovat.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSynchronizovat.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.btnSynchronizovat.Caption = "Synchronizovať";
            this.btnSynchronizovat.Color = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
            this.btnSynchronizovat.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.btnSynchronizovat.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSynchronizovat.Image = null;
            this.btnSynchronizovat.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSynchronizovat.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSynchronizovat.Info = null;
            this.btnSynchronizovat.Location = new System.Drawing.Point(953, 390);
            this.btnSynchronizovat.Name = "btnSynchronizovat";
            this.btnSynchronizovat.Ratio = ((byte)(25));
            this.btnSynchronizovat.RectangleTextBox = false;
            this.btnSynchronizovat.Size = new System.Drawing.Size(100, 23);
            this.btnSynchronizovat.TabIndex = 44;
            this.btnSynchronizovat.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSynchronizovat.UseBackColorSame = false;
            this.btnSynchronizovat.UseRectangle = true;
            this.btnSynchronizovat.useResolution = false;
            this.btnSynchronizovat.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnApply_myClick);
            // 
            // btnUpload
            // 
            this.btnUpload.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnUpload.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.btnUpload.Caption = "Upload";
            this.btnUpload.Color = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
            this.btnUpload.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.btnUpload.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnUpload.Image = null;
            this.btnUpload.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnUpload.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnUpload.Info = null;
            this.btnUpload.Location = new System.Drawing.Point(705, 393);
            this.btnUpload.Name = "btnUpload";
            this.btnUpload.Ratio = ((byte)(25));
            this.btnUpload.RectangleTextBox = false;
            this.btnUpload.Size = new System.Drawing.Size(75, 23);
            this.btnUpload.TabIndex = 45;
            this.btnUpload.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnUpload.UseBackColorSame = false;
            this.btnUpload.UseRectangle = true;
            this.btnUpload.useResolution = false;
            this.btnUpload.Load += new System.EventHandler(this.btnUpload_Load);
            this.btnUpload.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnUpload_myClick);
            // 
            // btnDownload
            // 
            this.btnDownload.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnDownload.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.btnDownload.Caption = "Download";
            this.btnDownload.Color = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
            this.btnDownload.ColorBack = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnDownload.Image = null;
            this.btnDownload.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDownload.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDownload.Info = null;
            this.btnDownload.Location = new System.Drawing.Point(786, 393);
            this.btnDownload.Name = "btnDownload";
            this.btnDownload.Ratio = ((byte)(25));
            this.btnDownload.RectangleTextBox = false;
            this.btnDownload.Size = new System.Drawing.Size(72, 23);
            this.btnDownload.TabIndex = 46;
            this.btnDownload.TextAling = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDownload.UseBackColorSame = false;
            this.btnDownload.UseRectangle = true;
            this.btnDownload.useResolution = false;
            this.btnDownload.myClick += new MAIN.UI.EPObutton.myClickEventHandler(this.btnDownload_myClick);
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.Filter = "All files | *.*";
            this.openFileDialog1.Title = "Select file to Upload";
            this.openFileDialog1.FileOk += new System.ComponentModel.CancelEventHandler(this.openFileDialog1_FileOk);
            // 
            // saveFileDialog1
            // 
            this.saveFileDialog1.Filter = "All files | *.*";
            // 
            // controlDatabase1
            // 
            this.controlDatabase1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.controlDatabase1.Location = new System.Drawing.Point(4, 3);
            this.controlDatabase1.Name = "controlDatabase1";
            this.controlDatabase1.ShowEdit = true;
            this.controlDatabase1.ShowMinus = true;
            this.controlDatabase1.ShowPlus = true;
            this.controlDatabase1.ShowPrint = true;
            this.controlDatabase1.ShowRefresh = true;
            this.controlDatabase1.Size = new System.Drawing.Size(183, 30);
            this.controlDatabase1.TabIndex = 42;
            this.controlDatabase1.OnRefresh += new Office.UI.Refresh(this.controlDatabase1_OnRefresh);
            this.controlDatabase1.OnMinus += new Office.UI.Minus(this.controlDatabase1_OnMinus);
            this.controlDatabase1.OnPlus += new Office.UI.Plus(this.controlDatabase1_OnPlus);
            // 
            // epOgrid1
            // 
            this.epOgrid1.AllowDrop = true;
            this.epOgrid1.AllowUserToAddRows = false;
            this.epOgrid1.AllowUserToDeleteRows = false;
            this.epOgrid1.AllowUserToOrderColumns = true;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(233)))), ((int)(((byte)(233)))));
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            this.epOgrid1.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            this.epOgrid1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.epOgrid1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.epOgrid1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.epOgrid1.BackgroundColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.epOgrid1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.epOgrid1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.epOgrid1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2;
            this.epOgrid1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.ID_META,
            this.METAOBJECT,
            this.METANAME,
            this.METAFILE,
            this.METATYPE,
            this.METAVERSION,
            this.METAUPDATEDATE,
            this.METACREATOR,
            this.METANOTE1,
            this.METANOTE2,
            this.METANOTE3,
            this.METANOTE4,
            this.METAEDITOR,
            this.METAWINUSER,
            this.METAWINPC,
            this.METADATETIME,
            this.METADELETE,
            this.METACREATEDATE,
            this.METATICKS,
            this.METADIR,
            this.METAWINOS});
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.epOgrid1.DefaultCellStyle = dataGridViewCellStyle3;
            this.epOgrid1.DeleteColumns = false;
            this.epOgrid1.FormName = "Form1";
            this.epOgrid1.GridRowSumar = "";
            this.epOgrid1.Location = new System.Drawing.Point(3, 33);
            this.epOgrid1.Name = "epOgrid1";
            this.epOgrid1.NameForGrid = null;
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            dataGridViewCellStyle4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(198)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(10)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.epOgrid1.RowHeadersDefaultCellStyle = dataGridViewCellStyle4;
            this.epOgrid1.RowHeadersWidth = 10;
            this.epOgrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.epOgrid1.Size = new System.Drawing.Size(1059, 351);
            this.epOgrid1.TabIndex = 40;
            this.epOgrid1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.epOgrid1_KeyDown);
            this.epOgrid1.DragOver += new System.Windows.Forms.DragEventHandler(this.epOgrid1_DragOver);
            this.epOgrid1.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.epOgrid1_CellDoubleClick);
            this.epOgrid1.OnIns += new Office.UI.OnIns(this.epOgrid1_onIns);
            this.epOgrid1.CellEndEdit += new System.Windows.Forms.DataGridViewCellEventHandler(this.epOgrid1_CellEndEdit);
            this.epOgrid1.DoubleClick += new System.EventHandler(this.epOgrid1_DoubleClick);
            this.epOgrid1.OnDel += new Office.UI.OnDel(this.epOgrid1_onDel);
            this.epOgrid1.DragDrop += new System.Windows.Forms.DragEventHandler(this.epOgrid1_DragDrop);
            this.epOgrid1.CurrentCellChanged += new System.EventHandler(this.epOgrid1_CurrentCellChanged);
            this.epOgrid1.OnColumnChange += new Office.UI.OnColumnChange(this.epOgrid1_OnColumnChange);
            // 
            // ID_META
            // 
            this.ID_META.DataPropertyName = "ID_META";
            this.ID_META.HeaderText = "ID_META";
            this.ID_META.Name = "ID_META";
            this.ID_META.Visible = false;
            this.ID_META.Width = 79;
            // 
            // METAOBJECT
            // 
            this.METAOBJECT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METAOBJECT.DataPropertyName = "METAOBJECT";
            this.METAOBJECT.HeaderText = "Object";
            this.METAOBJECT.Name = "METAOBJECT";
            this.METAOBJECT.Width = 63;
            // 
            // METANAME
            // 
            this.METANAME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METANAME.DataPropertyName = "METANAME";
            this.METANAME.HeaderText = "Názov zostavy";
            this.METANAME.Name = "METANAME";
            this.METANAME.Width = 102;
            // 
            // METAFILE
            // 
            this.METAFILE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METAFILE.DataPropertyName = "METAFILE";
            this.METAFILE.HeaderText = "Súbor";
            this.METAFILE.Name = "METAFILE";
            this.METAFILE.Width = 60;
            // 
            // METATYPE
            // 
            this.METATYPE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METATYPE.DataPropertyName = "METATYPE";
            this.METATYPE.DisplayStyleForCurrentCellOnly = true;
            this.METATYPE.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.METATYPE.HeaderText = "Typ";
            this.METATYPE.Items.AddRange(new object[] {
            "Rtf",
            "Word",
            "Excel",
            "Crystal Report"});
            this.METATYPE.Name = "METATYPE";
            this.METATYPE.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.METATYPE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            this.METATYPE.Width = 50;
            // 
            // METAVERSION
            // 
            this.METAVERSION.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METAVERSION.DataPropertyName = "METAVERSION";
            this.METAVERSION.HeaderText = "Verzia";
            this.METAVERSION.Name = "METAVERSION";
            this.METAVERSION.Width = 61;
            // 
            // METAUPDATEDATE
            // 
            this.METAUPDATEDATE.DataPropertyName = "METAUPDATEDATE";
            this.METAUPDATEDATE.HeaderText = "Zmena súboru";
            this.METAUPDATEDATE.Name = "METAUPDATEDATE";
            // 
            // METACREATOR
            // 
            this.METACREATOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METACREATOR.DataPropertyName = "METACREATOR";
            this.METACREATOR.HeaderText = "METACREATOR";
            this.METACREATOR.Name = "METACREATOR";
            this.METACREATOR.Visible = false;
            this.METACREATOR.Width = 114;
            // 
            // METANOTE1
            // 
            this.METANOTE1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METANOTE1.DataPropertyName = "METANOTE1";
            this.METANOTE1.HeaderText = "Poznámka1";
            this.METANOTE1.Name = "METANOTE1";
            this.METANOTE1.Width = 88;
            // 
            // METANOTE2
            // 
            this.METANOTE2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METANOTE2.DataPropertyName = "METANOTE2";
            this.METANOTE2.HeaderText = "Poznámka2";
            this.METANOTE2.Name = "METANOTE2";
            this.METANOTE2.Width = 88;
            // 
            // METANOTE3
            // 
            this.METANOTE3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METANOTE3.DataPropertyName = "METANOTE3";
            this.METANOTE3.HeaderText = "Poznámka3";
            this.METANOTE3.Name = "METANOTE3";
            this.METANOTE3.Visible = false;
            this.METANOTE3.Width = 88;
            // 
            // METANOTE4
            // 
            this.METANOTE4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METANOTE4.DataPropertyName = "METANOTE4";
            this.METANOTE4.HeaderText = "Poznámka4";
            this.METANOTE4.Name = "METANOTE4";
            this.METANOTE4.Visible = false;
            this.METANOTE4.Width = 88;
            // 
            // METAEDITOR
            // 
            this.METAEDITOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METAEDITOR.DataPropertyName = "METAEDITOR";
            this.METAEDITOR.HeaderText = "Editor";
            this.METAEDITOR.Name = "METAEDITOR";
            this.METAEDITOR.Width = 59;
            // 
            // METAWINUSER
            // 
            this.METAWINUSER.DataPropertyName = "METAWINUSER";
            this.METAWINUSER.HeaderText = "Win.užívateľ";
            this.METAWINUSER.Name = "METAWINUSER";
            this.METAWINUSER.Width = 94;
            // 
            // METAWINPC
            // 
            this.METAWINPC.DataPropertyName = "METAWINPC";
            this.METAWINPC.HeaderText = "PC";
            this.METAWINPC.Name = "METAWINPC";
            this.METAWINPC.Width = 46;
            // 
            // METADATETIME
            // 
            this.METADATETIME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METADATETIME.DataPropertyName = "METADATETIME";
            this.METADATETIME.HeaderText = "Zmena databázy";
            this.METADATETIME.Name = "METADATETIME";
            this.METADATETIME.Width = 111;
            // 
            // METADELETE
            // 
            this.METADELETE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.METADELETE.DataPropertyName = "METADELETE";
            this.METADELETE.HeaderText = "METADELETE";
            this.METADELETE.Name = "METADELETE";
            this.METADELETE.Visible = false;
            this.METADELETE.Width = 104;
            // 
            // METACREATEDATE
            // 
            this.METACREATEDATE.DataPropertyName = "METACREATEDATE";
            this.METACREATEDATE.HeaderText = "METACREATEDATE";
            this.METACREATEDATE.Name = "METACREATEDATE";
            this.METACREATEDATE.Visible = false;
            this.METACREATEDATE.Width = 134;
            // 
            // METATICKS
            // 
            this.METATICKS.DataPropertyName = "METATICKS";
            this.METATICKS.HeaderText = "METATICKS";
            this.METATICKS.Name = "METATICKS";
            this.METATICKS.Visible = false;
            this.METATICKS.Width = 93;
            // 
            // METADIR
            // 
            this.METADIR.DataPropertyName = "METADIR";
            this.METADIR.HeaderText = "METADIR";
            this.METADIR.Name = "METADIR";
            this.METADIR.Visible = false;
            this.METADIR.Width = 81;
            // 
            // METAWINOS
            // 
            this.METAWINOS.DataPropertyName = "METAWINOS";
            this.METAWINOS.HeaderText = "METAWINOS";
            this.METAWINOS.Name = "METAWINOS";
            this.METAWINOS.Visible = false;
            this.METAWINOS.Width = 99;
            // 
            // controlF1
            // 
            this.controlF1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.controlF1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.controlF1.Condition = null;
            this.controlF1.DefaultValue = "Súbor";
            this.controlF1.DisplayMember = null;
            this.controlF1.Location = new System.Drawing.Point(4, 391);
            this.controlF1.myGrid = null;
            this.controlF1.myTable = null;
            this.controlF1.Name = "controlF1";
            this.controlF1.ShowButtons = false;
            this.controlF1.ShowCount = true;
            this.controlF1.Size = new System.Drawing.Size(617, 30);
            this.controlF1.TabIndex = 41;
            this.controlF1.ValueMember = null;
            this.controlF1.Load += new System.EventHandler(this.controlF1_Load);
            this.controlF1.OnFindChanged += new Office.UI.FindChanged(this.controlF1_OnFindChanged);
            // 
            // controlC_META_OBJECT_PRINT
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(215)))), ((int)(((byte)(215)))), ((int)(((byte)(215)))));
            this.Controls.Add(this.btnUpload);
            this.Controls.Add(this.epOgrid1);
            this.Controls.Add(this.btnDownload);
            this.Controls.Add(this.controlDatabase1);
            this.Controls.Add(this.btnSynchronizovat);
            this.Controls.Add(this.epOcheckbox1);
            this.Controls.Add(this.controlF1);
            this.Name = "controlC_META_OBJECT_PRINT";
            this.Size = new System.Drawing.Size(1065, 424);
            this.Load += new System.EventHandler(this.controlC_META_OBJECT_PRINT_Load);
            ((System.ComponentModel.ISupportInitialize)(this.epOgrid1)).EndInit();
            this.ResumeLayout(false);
        }
        private System.Data.DataTable myTable;
        private System.Data.DataView myView;
        private int pID;
        private string pFileNanme;
        #endregion
    }
}
