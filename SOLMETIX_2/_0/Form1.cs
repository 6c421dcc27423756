/*
 * Runs a Windows Forms demo around one Solmetix.SolmetixMain sensor object: it enrols fingers,
 * matches them, turns image files into templates, encrypts text and drives the sensor's beep and
 * lights. Enrolled templates are stored as rows of a Users table in an Access database, opened
 * through the Jet OLE DB provider. Each row holds a username, a policy with the engine version
 * chosen by the radio buttons, and the template text. Verification either scans rows in id order,
 * calling MatchFinger on each until one matches, or searches an in-memory buffer. That buffer is
 * filled from the rows of the current policy and addressed through FHandle. Live enrolment takes
 * two steps: Register captures into the sensor object, then OK writes the captured templates;
 * results are logged in listBox1.
 */
namespace SOLMETIX_2._0
{
    using System;
    using System.Data.OleDb;
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// Main window of the demo. All sensor work goes through the single axSolmetixMain2 instance.
    /// Templates are kept in the Users table of SolmetixDemo.mdb, which is opened by a path relative to
    /// the working directory.
    /// </summary>
    public class Form1 : Form
    {
        /// <summary>
        /// Holds the plain-text side of the encrypt and decrypt pair. Decrypt writes its result
        /// back here.
        /// </summary>
        internal TextBox txtStrEnc;
        internal Label Label5;
        internal Label Label4;
        internal Label Label3;
        internal Button btnInit;
        internal Button btnSaveBmp;
        internal Button btnSaveJpg;
        internal Button btnVerify;
        internal Button btnRegister;
        private Button btnOK;
        internal Label Label2;
        internal TextBox edtUserName;
        internal Label Label1;
        private SaveFileDialog SaveFileDialog1;
        private OpenFileDialog OpenFileDialog1;
        /// <summary>
        /// Holds the template taken from an image file by btnLoadImage_Click before that template
        /// is matched.
        /// </summary>
        private string g_sFgr1;
        /// <summary>
        /// Holds the template of the last live capture made by btnVerify_Click.
        /// </summary>
        private string g_sFgr2;
        internal Label label6;
        private TextBox edt1to1;
        private Button btnGet1to1;
        private Button btnSet1to1;
        private Label lblFingerIndexResult;
        private Label lblFPVer;
        private RadioButton rdbnine;
        private RadioButton rdbten;
        private Button btnSetLanguage;
        private ComboBox cboSetLanguage;
        private Button btnRegTplFromFile;
        private Button btnVerTplFromFile;
        /// <summary>
        /// Holds the key passed to both Encrypt and Decrypt.
        /// </summary>
        private TextBox txtKey;
        private Label lblDPI;
        /// <summary>
        /// Gives the DPI for registration from a file. Its text starts as "600" and must parse as
        /// an integer when used.
        /// </summary>
        private TextBox txtDPI;
        private Label lblDPI1;
        /// <summary>
        /// Gives the DPI for verification from a file. Its text starts as "500" and is read
        /// separately from txtDPI.
        /// </summary>
        private TextBox txtDPI1;
        private Button btnPlayBeep;
        private Button btnPlayGreen;
        private Button btnPlayRed;
        private Microsoft.VisualBasic.PowerPacks.ShapeContainer shapeContainer1;
        private Microsoft.VisualBasic.PowerPacks.LineShape lineShape1;
        private Button btnAddTempIntoBuffer;
        private Button btnIdentifyFromBuffer;
        private Label lblUsernameBuffer;
        /// <summary>
        /// Holds the id that btnRegTempIntoBuffer_Click enrols under and checks against the
        /// database ids.
        /// </summary>
        private TextBox txtUsernameBuffer;
        private Label lblUserIdBuffer;
        /// <summary>
        /// Holds the id that btnRemoveIdFromBuffer_Click removes from the buffer.
        /// </summary>
        private TextBox txtUserIdBuffer;
        private Button btnRegTempIntoBuffer;
        private Button btnRemoveIdFromBuffer;
        private Button btnEncrypt;
        private Button btnDecrypt;
        /// <summary>
        /// Holds the encrypted side of the pair. Encrypt writes its result here, and Decrypt reads
        /// from here.
        /// </summary>
        private TextBox txtStrDec;
        /// <summary>
        /// Logs registrations, threshold changes, buffer results and matching start and end times.
        /// btnAddTempIntoBuffer_Click clears it.
        /// </summary>
        private ListBox listBox1;
        /// <summary>
        /// Handle from CreateBuffer for the in-memory identification buffer. Until "Add all
        /// templates into buffer" runs, it keeps its default of 0, and the buffer handlers pass
        /// that value on as it is.
        /// </summary>
        private int FHandle;
        /// <summary>
        /// Every handler works through this one sensor object, so settings such as the engine
        /// version, the threshold and the captured templates carry over from one click to the next.
        /// It is created by the field initialiser, before the constructor body runs.
        /// </summary>
        private Solmetix.SolmetixMain axSolmetixMain2 = new Solmetix.SolmetixMain();
        /// <summary>
        /// The designer container. It is disposed only when it is not null.
        /// </summary>
        private System.ComponentModel.Container components = null;
        /// <summary>
        /// Starts as "9" to match rdbnine, which is checked by default. The value is written to the
        /// policy column of each enrolled row, and it filters which rows are loaded into the
        /// buffer.
        /// </summary>
        private string g_sFPVer = "9";

        /// <summary>
        /// The sensor object already exists at this point, because field initialisers run before
        /// the constructor body. After this call every control exists and its events are wired.
        /// </summary>
        public Form1()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Disposes the designer container when the form is disposed explicitly, then lets the base
        /// form release its own handle and child controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds and places every control, sets the starting values and wires the click and change
        /// handlers, all between SuspendLayout and ResumeLayout so the layout is computed once at
        /// the end. The starting values include 10 for the threshold box, 600 and 500 for the two
        /// DPI boxes, ENGLISH as the combo text and version 9 checked. The combo gets no items
        /// here, so btnSetLanguage_Click works from whatever text is in the box. shapeContainer1 is
        /// added to Controls last, which puts it at the back of the z-order, behind the other
        /// controls.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
            this.txtStrEnc = new TextBox();
            this.Label5 = new Label();
            this.Label4 = new Label();
            this.Label3 = new Label();
            this.btnInit = new Button();
            this.btnSaveBmp = new Button();
            this.btnSaveJpg = new Button();
            this.btnVerify = new Button();
            this.btnRegister = new Button();
            this.btnOK = new Button();
            this.Label2 = new Label();
            this.edtUserName = new TextBox();
            this.Label1 = new Label();
            this.SaveFileDialog1 = new SaveFileDialog();
            this.OpenFileDialog1 = new OpenFileDialog();
            this.label6 = new Label();
            this.edt1to1 = new TextBox();
            this.btnGet1to1 = new Button();
            this.btnSet1to1 = new Button();
            this.lblFingerIndexResult = new Label();
            this.lblFPVer = new Label();
            this.rdbnine = new RadioButton();
            this.rdbten = new RadioButton();
            this.btnSetLanguage = new Button();
            this.cboSetLanguage = new ComboBox();
            this.btnRegTplFromFile = new Button();
            this.btnVerTplFromFile = new Button();
            this.txtKey = new TextBox();
            this.lblDPI = new Label();
            this.txtDPI = new TextBox();
            this.lblDPI1 = new Label();
            this.txtDPI1 = new TextBox();
            this.btnPlayBeep = new Button();
            this.btnPlayGreen = new Button();
            this.btnPlayRed = new Button();
            this.shapeContainer1 = new Microsoft.VisualBasic.PowerPacks.ShapeContainer();
            this.lineShape1 = new Microsoft.VisualBasic.PowerPacks.LineShape();
            this.btnAddTempIntoBuffer = new Button();
            this.btnIdentifyFromBuffer = new Button();
            this.lblUsernameBuffer = new Label();
            this.txtUsernameBuffer = new TextBox();
            this.lblUserIdBuffer = new Label();
            this.txtUserIdBuffer = new TextBox();
            this.btnRegTempIntoBuffer = new Button();
            this.btnRemoveIdFromBuffer = new Button();
            this.listBox1 = new ListBox();
            this.btnEncrypt = new Button();
            this.btnDecrypt = new Button();
            this.txtStrDec = new TextBox();
            base.SuspendLayout();
            this.txtStrEnc.Location = new System.Drawing.Point(0x30, 0x83);
            this.txtStrEnc.Name = "txtStrEnc";
            this.txtStrEnc.Size = new Size(0x1e1, 20);
            this.txtStrEnc.TabIndex = 0x2d;
            this.Label5.Location = new System.Drawing.Point(8, 0xbb);
            this.Label5.Name = "Label5";
            this.Label5.Size = new Size(40, 0x10);
            this.Label5.TabIndex = 0x2b;
            this.Label5.Text = "String :";
            this.Label4.Location = new System.Drawing.Point(8, 0x83);
            this.Label4.Name = "Label4";
            this.Label4.Size = new Size(40, 0x10);
            this.Label4.TabIndex = 0x2a;
            this.Label4.Text = "String :";
            this.Label3.Location = new System.Drawing.Point(8, 0x6b);
            this.Label3.Name = "Label3";
            this.Label3.Size = new Size(0x20, 0x10);
            this.Label3.TabIndex = 0x29;
            this.Label3.Text = "Key :";
            this.btnInit.Location = new System.Drawing.Point(0x18b, 0x2d);
            this.btnInit.Name = "btnInit";
            this.btnInit.Size = new Size(0x86, 0x17);
            this.btnInit.TabIndex = 40;
            this.btnInit.Text = "Init SOLMETIX Sensor";
            this.btnInit.Click += new EventHandler(this.btnInit_Click);
            this.btnSaveBmp.Location = new System.Drawing.Point(0x86, 0x4b);
            this.btnSaveBmp.Name = "btnSaveBmp";
            this.btnSaveBmp.Size = new Size(0x80, 0x17);
            this.btnSaveBmp.TabIndex = 0x26;
            this.btnSaveBmp.Text = "Save Tpl As Bmp";
            this.btnSaveBmp.Click += new EventHandler(this.btnSaveBmp_Click);
            this.btnSaveJpg.Location = new System.Drawing.Point(8, 0x4b);
            this.btnSaveJpg.Name = "btnSaveJpg";
            this.btnSaveJpg.Size = new Size(120, 0x17);
            this.btnSaveJpg.TabIndex = 0x25;
            this.btnSaveJpg.Text = "Save Tpl As Jpg";
            this.btnSaveJpg.Click += new EventHandler(this.btnSaveJpg_Click);
            this.btnVerify.Location = new System.Drawing.Point(0x58, 0x2b);
            this.btnVerify.Name = "btnVerify";
            this.btnVerify.Size = new Size(0x54, 0x17);
            this.btnVerify.TabIndex = 0x21;
            this.btnVerify.Text = "Verify";
            this.btnVerify.Click += new EventHandler(this.btnVerify_Click);
            this.btnRegister.Location = new System.Drawing.Point(8, 0x2b);
            this.btnRegister.Name = "btnRegister";
            this.btnRegister.Size = new Size(0x4b, 0x17);
            this.btnRegister.TabIndex = 0x20;
            this.btnRegister.Text = "Register";
            this.btnRegister.Click += new EventHandler(this.btnRegister_Click);
            this.btnOK.Enabled = false;
            this.btnOK.Location = new System.Drawing.Point(0xb2, 7);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new Size(0x4b, 0x17);
            this.btnOK.TabIndex = 30;
            this.btnOK.Text = "OK";
            this.btnOK.Click += new EventHandler(this.btnOK_Click);
            this.Label2.Location = new System.Drawing.Point(0x131, 11);
            this.Label2.Name = "Label2";
            this.Label2.Size = new Size(80, 0x10);
            this.Label2.TabIndex = 0x1c;
            this.Label2.Text = "Finger Index :";
            this.edtUserName.Location = new System.Drawing.Point(0x48, 8);
            this.edtUserName.Name = "edtUserName";
            this.edtUserName.Size = new Size(100, 20);
            this.edtUserName.TabIndex = 0x1b;
            this.Label1.Location = new System.Drawing.Point(8, 11);
            this.Label1.Name = "Label1";
            this.Label1.Size = new Size(0x40, 0x10);
            this.Label1.TabIndex = 0x1a;
            this.Label1.Text = "UserName :";
            this.label6.Location = new System.Drawing.Point(8, 0xd9);
            this.label6.Name = "label6";
            this.label6.Size = new Size(120, 0x10);
            this.label6.TabIndex = 0x33;
            this.label6.Text = "1 To 1 Threshold :";
            this.edt1to1.Location = new System.Drawing.Point(0x6a, 0xd6);
            this.edt1to1.Name = "edt1to1";
            this.edt1to1.Size = new Size(0x20, 20);
            this.edt1to1.TabIndex = 0x35;
            this.edt1to1.Text = "10";
            this.btnGet1to1.Location = new System.Drawing.Point(270, 0xd4);
            this.btnGet1to1.Name = "btnGet1to1";
            this.btnGet1to1.Size = new Size(0x79, 0x17);
            this.btnGet1to1.TabIndex = 0x37;
            this.btnGet1to1.Text = "Get 1 To 1 Threshold";
            this.btnGet1to1.Click += new EventHandler(this.btnGet1to1_Click);
            this.btnSet1to1.Location = new System.Drawing.Point(0x18b, 0xd4);
            this.btnSet1to1.Name = "btnSet1to1";
            this.btnSet1to1.Size = new Size(0x86, 0x17);
            this.btnSet1to1.TabIndex = 0x38;
            this.btnSet1to1.Text = "Set 1 To 1 Threshold";
            this.btnSet1to1.Click += new EventHandler(this.btnSet1to1_Click);
            this.lblFingerIndexResult.AutoSize = true;
            this.lblFingerIndexResult.ForeColor = Color.Blue;
            this.lblFingerIndexResult.Location = new System.Drawing.Point(0x174, 12);
            this.lblFingerIndexResult.Name = "lblFingerIndexResult";
            this.lblFingerIndexResult.Size = new Size(13, 13);
            this.lblFingerIndexResult.TabIndex = 0x39;
            this.lblFingerIndexResult.Text = "0";
            this.lblFPVer.AutoSize = true;
            this.lblFPVer.Location = new System.Drawing.Point(0x187, 11);
            this.lblFPVer.Name = "lblFPVer";
            this.lblFPVer.Size = new Size(0x3a, 13);
            this.lblFPVer.TabIndex = 0x3a;
            this.lblFPVer.Text = "FPVersion:";
            this.rdbnine.AutoSize = true;
            this.rdbnine.Checked = true;
            this.rdbnine.Location = new System.Drawing.Point(0x1c7, 10);
            this.rdbnine.Name = "rdbnine";
            this.rdbnine.Size = new Size(0x1f, 0x11);
            this.rdbnine.TabIndex = 0x3b;
            this.rdbnine.TabStop = true;
            this.rdbnine.Text = "9";
            this.rdbnine.UseVisualStyleBackColor = true;
            this.rdbnine.CheckedChanged += new EventHandler(this.rdbnine_CheckedChanged);
            this.rdbten.AutoSize = true;
            this.rdbten.Location = new System.Drawing.Point(0x1ec, 11);
            this.rdbten.Name = "rdbten";
            this.rdbten.Size = new Size(0x25, 0x11);
            this.rdbten.TabIndex = 60;
            this.rdbten.TabStop = true;
            this.rdbten.Text = "10";
            this.rdbten.UseVisualStyleBackColor = true;
            this.rdbten.CheckedChanged += new EventHandler(this.rdbten_CheckedChanged);
            this.btnSetLanguage.Location = new System.Drawing.Point(0xb2, 0x2b);
            this.btnSetLanguage.Name = "btnSetLanguage";
            this.btnSetLanguage.Size = new Size(0x54, 0x17);
            this.btnSetLanguage.TabIndex = 0x3d;
            this.btnSetLanguage.Text = "Set Language";
            this.btnSetLanguage.UseVisualStyleBackColor = true;
            this.btnSetLanguage.Click += new EventHandler(this.btnSetLanguage_Click);
            this.cboSetLanguage.ForeColor = Color.Blue;
            this.cboSetLanguage.FormattingEnabled = true;
            this.cboSetLanguage.Location = new System.Drawing.Point(0x10c, 0x2d);
            this.cboSetLanguage.Name = "cboSetLanguage";
            this.cboSetLanguage.Size = new Size(0x79, 0x15);
            this.cboSetLanguage.TabIndex = 0x3e;
            this.cboSetLanguage.Text = "ENGLISH";
            this.cboSetLanguage.SelectedIndexChanged += new EventHandler(this.cboSetLanguage_SelectedIndexChanged);
            this.btnRegTplFromFile.Location = new System.Drawing.Point(0x10c, 0x4b);
            this.btnRegTplFromFile.Name = "btnRegTplFromFile";
            this.btnRegTplFromFile.Size = new Size(0x7b, 0x17);
            this.btnRegTplFromFile.TabIndex = 0x3f;
            this.btnRegTplFromFile.Text = "RegTemplateFromFile";
            this.btnRegTplFromFile.UseVisualStyleBackColor = true;
            this.btnRegTplFromFile.Click += new EventHandler(this.btnRegTplFromFile_Click);
            this.btnVerTplFromFile.Location = new System.Drawing.Point(0x18b, 0x4b);
            this.btnVerTplFromFile.Name = "btnVerTplFromFile";
            this.btnVerTplFromFile.Size = new Size(0x86, 0x17);
            this.btnVerTplFromFile.TabIndex = 0x40;
            this.btnVerTplFromFile.Text = "VerTemplateFromFile";
            this.btnVerTplFromFile.UseVisualStyleBackColor = true;
            this.btnVerTplFromFile.Click += new EventHandler(this.btnVerTplFromFile_Click);
            this.txtKey.Location = new System.Drawing.Point(0x30, 0x69);
            this.txtKey.Name = "txtKey";
            this.txtKey.Size = new Size(0x7c, 20);
            this.txtKey.TabIndex = 0x41;
            this.lblDPI.AutoSize = true;
            this.lblDPI.Location = new System.Drawing.Point(0x10b, 0x6b);
            this.lblDPI.Name = "lblDPI";
            this.lblDPI.Size = new Size(0x1c, 13);
            this.lblDPI.TabIndex = 0x42;
            this.lblDPI.Text = "DPI:";
            this.txtDPI.Location = new System.Drawing.Point(0x129, 0x67);
            this.txtDPI.Name = "txtDPI";
            this.txtDPI.Size = new Size(0x5c, 20);
            this.txtDPI.TabIndex = 0x43;
            this.txtDPI.Text = "600";
            this.lblDPI1.AutoSize = true;
            this.lblDPI1.Location = new System.Drawing.Point(0x18b, 0x6b);
            this.lblDPI1.Name = "lblDPI1";
            this.lblDPI1.Size = new Size(0x1c, 13);
            this.lblDPI1.TabIndex = 0x44;
            this.lblDPI1.Text = "DPI:";
            this.txtDPI1.Location = new System.Drawing.Point(0x1a8, 0x67);
            this.txtDPI1.Name = "txtDPI1";
            this.txtDPI1.Size = new Size(0x69, 20);
            this.txtDPI1.TabIndex = 0x45;
            this.txtDPI1.Text = "500";
            this.btnPlayBeep.Location = new System.Drawing.Point(8, 0xee);
            this.btnPlayBeep.Name = "btnPlayBeep";
            this.btnPlayBeep.Size = new Size(0x53, 0x17);
            this.btnPlayBeep.TabIndex = 70;
            this.btnPlayBeep.Text = "Play Beep";
            this.btnPlayBeep.UseVisualStyleBackColor = true;
            this.btnPlayBeep.Click += new EventHandler(this.btnPlayBeep_Click);
            this.btnPlayGreen.Location = new System.Drawing.Point(0x61, 0xee);
            this.btnPlayGreen.Name = "btnPlayGreen";
            this.btnPlayGreen.Size = new Size(0x54, 0x17);
            this.btnPlayGreen.TabIndex = 0x47;
            this.btnPlayGreen.Text = "Play Green";
            this.btnPlayGreen.UseVisualStyleBackColor = true;
            this.btnPlayGreen.Click += new EventHandler(this.btnPlayGreen_Click);
            this.btnPlayRed.Location = new System.Drawing.Point(0xbb, 0xee);
            this.btnPlayRed.Name = "btnPlayRed";
            this.btnPlayRed.Size = new Size(0x55, 0x17);
            this.btnPlayRed.TabIndex = 0x48;
            this.btnPlayRed.Text = "Play Red";
            this.btnPlayRed.UseVisualStyleBackColor = true;
            this.btnPlayRed.Click += new EventHandler(this.btnPlayRed_Click);
            this.shapeContainer1.Location = new System.Drawing.Point(0, 0);
            this.shapeContainer1.Margin = new Padding(0);
            this.shapeContainer1.Name = "shapeContainer1";
            this.shapeContainer1.Shapes.AddRange(new Microsoft.VisualBasic.PowerPacks.Shape[] { this.lineShape1 });
            this.shapeContainer1.Size = new Size(0x219, 0x1ee);
            this.shapeContainer1.TabIndex = 0x49;
            this.shapeContainer1.TabStop = false;
            this.lineShape1.BorderColor = SystemColors.ScrollBar;
            this.lineShape1.Name = "lineShape1";
            this.lineShape1.X1 = 11;
            this.lineShape1.X2 = 0x20e;
            this.lineShape1.Y1 = 0x10a;
            this.lineShape1.Y2 = 0x10a;
            this.btnAddTempIntoBuffer.Location = new System.Drawing.Point(8, 0x111);
            this.btnAddTempIntoBuffer.Name = "btnAddTempIntoBuffer";
            this.btnAddTempIntoBuffer.Size = new Size(0xad, 0x17);
            this.btnAddTempIntoBuffer.TabIndex = 0x4a;
            this.btnAddTempIntoBuffer.Text = "Add all templates into buffer";
            this.btnAddTempIntoBuffer.UseVisualStyleBackColor = true;
            this.btnAddTempIntoBuffer.Click += new EventHandler(this.btnAddTempIntoBuffer_Click);
            this.btnIdentifyFromBuffer.Location = new System.Drawing.Point(0xbb, 0x111);
            this.btnIdentifyFromBuffer.Name = "btnIdentifyFromBuffer";
            this.btnIdentifyFromBuffer.Size = new Size(0xa8, 0x17);
            this.btnIdentifyFromBuffer.TabIndex = 0x4b;
            this.btnIdentifyFromBuffer.Text = "Identification from buffer";
            this.btnIdentifyFromBuffer.UseVisualStyleBackColor = true;
            this.btnIdentifyFromBuffer.Click += new EventHandler(this.btnIdentifyFromBuffer_Click);
            this.lblUsernameBuffer.AutoSize = true;
            this.lblUsernameBuffer.Location = new System.Drawing.Point(8, 0x130);
            this.lblUsernameBuffer.Name = "lblUsernameBuffer";
            this.lblUsernameBuffer.Size = new Size(0x40, 13);
            this.lblUsernameBuffer.TabIndex = 0x4c;
            this.lblUsernameBuffer.Text = "User ID      :";
            this.txtUsernameBuffer.Location = new System.Drawing.Point(0x48, 0x12d);
            this.txtUsernameBuffer.Name = "txtUsernameBuffer";
            this.txtUsernameBuffer.Size = new Size(0x6d, 20);
            this.txtUsernameBuffer.TabIndex = 0x4d;
            this.lblUserIdBuffer.AutoSize = true;
            this.lblUserIdBuffer.Location = new System.Drawing.Point(8, 0x14a);
            this.lblUserIdBuffer.Name = "lblUserIdBuffer";
            this.lblUserIdBuffer.Size = new Size(0x43, 13);
            this.lblUserIdBuffer.TabIndex = 0x4e;
            this.lblUserIdBuffer.Text = "User ID       :";
            this.txtUserIdBuffer.Location = new System.Drawing.Point(0x48, 0x147);
            this.txtUserIdBuffer.Name = "txtUserIdBuffer";
            this.txtUserIdBuffer.Size = new Size(0x6d, 20);
            this.txtUserIdBuffer.TabIndex = 0x4f;
            this.btnRegTempIntoBuffer.Location = new System.Drawing.Point(0xbb, 0x12b);
            this.btnRegTempIntoBuffer.Name = "btnRegTempIntoBuffer";
            this.btnRegTempIntoBuffer.Size = new Size(0xa8, 0x17);
            this.btnRegTempIntoBuffer.TabIndex = 80;
            this.btnRegTempIntoBuffer.Text = "Register Templates into Buffer";
            this.btnRegTempIntoBuffer.UseVisualStyleBackColor = true;
            this.btnRegTempIntoBuffer.Click += new EventHandler(this.btnRegTempIntoBuffer_Click);
            this.btnRemoveIdFromBuffer.Location = new System.Drawing.Point(0xbb, 0x145);
            this.btnRemoveIdFromBuffer.Name = "btnRemoveIdFromBuffer";
            this.btnRemoveIdFromBuffer.Size = new Size(0xa8, 0x17);
            this.btnRemoveIdFromBuffer.TabIndex = 0x51;
            this.btnRemoveIdFromBuffer.Text = "Remove ID from Buffer";
            this.btnRemoveIdFromBuffer.UseVisualStyleBackColor = true;
            this.btnRemoveIdFromBuffer.Click += new EventHandler(this.btnRemoveIdFromBuffer_Click);
            this.listBox1.FormattingEnabled = true;
            this.listBox1.Location = new System.Drawing.Point(11, 0x161);
            this.listBox1.Name = "listBox1";
            this.listBox1.Size = new Size(0x204, 134);
            this.listBox1.TabIndex = 0x52;
            this.btnEncrypt.Location = new System.Drawing.Point(0x30, 0x9b);
            this.btnEncrypt.Name = "btnEncrypt";
            this.btnEncrypt.Size = new Size(0x4b, 0x17);
            this.btnEncrypt.TabIndex = 0x53;
            this.btnEncrypt.Text = "Encrypt ↓";
            this.btnEncrypt.UseVisualStyleBackColor = true;
            this.btnEncrypt.Click += new EventHandler(this.btnEncrypt_Click_1);
            this.btnDecrypt.Location = new System.Drawing.Point(0x86, 0x9b);
            this.btnDecrypt.Name = "btnDecrypt";
            this.btnDecrypt.Size = new Size(0x4b, 0x17);
            this.btnDecrypt.TabIndex = 0x54;
            this.btnDecrypt.Text = "Decrypt ↑";
            this.btnDecrypt.UseVisualStyleBackColor = true;
            this.btnDecrypt.Click += new EventHandler(this.btnDecrypt_Click_1);
            this.txtStrDec.Location = new System.Drawing.Point(0x30, 0xb7);
            this.txtStrDec.Name = "txtStrDec";
            this.txtStrDec.Size = new Size(0x1df, 20);
            this.txtStrDec.TabIndex = 0x55;
            base.AutoScaleBaseSize = new Size(5, 13);
            base.ClientSize = new Size(0x219, 0x1ee);
            base.Controls.Add(this.txtStrDec);
            base.Controls.Add(this.btnDecrypt);
            base.Controls.Add(this.btnEncrypt);
            base.Controls.Add(this.listBox1);
            base.Controls.Add(this.btnRemoveIdFromBuffer);
            base.Controls.Add(this.btnRegTempIntoBuffer);
            base.Controls.Add(this.txtUserIdBuffer);
            base.Controls.Add(this.lblUserIdBuffer);
            base.Controls.Add(this.txtUsernameBuffer);
            base.Controls.Add(this.lblUsernameBuffer);
            base.Controls.Add(this.btnIdentifyFromBuffer);
            base.Controls.Add(this.btnAddTempIntoBuffer);
            base.Controls.Add(this.btnPlayRed);
            base.Controls.Add(this.btnPlayGreen);
            base.Controls.Add(this.btnPlayBeep);
            base.Controls.Add(this.txtDPI1);
            base.Controls.Add(this.lblDPI1);
            base.Controls.Add(this.txtDPI);
            base.Controls.Add(this.lblDPI);
            base.Controls.Add(this.txtKey);
            base.Controls.Add(this.btnVerTplFromFile);
            base.Controls.Add(this.btnRegTplFromFile);
            base.Controls.Add(this.cboSetLanguage);
            base.Controls.Add(this.btnSetLanguage);
            base.Controls.Add(this.rdbten);
            base.Controls.Add(this.rdbnine);
            base.Controls.Add(this.lblFPVer);
            base.Controls.Add(this.lblFingerIndexResult);
            base.Controls.Add(this.btnSet1to1);
            base.Controls.Add(this.btnGet1to1);
            base.Controls.Add(this.edt1to1);
            base.Controls.Add(this.label6);
            base.Controls.Add(this.txtStrEnc);
            base.Controls.Add(this.Label5);
            base.Controls.Add(this.Label4);
            base.Controls.Add(this.Label3);
            base.Controls.Add(this.btnInit);
            base.Controls.Add(this.btnSaveBmp);
            base.Controls.Add(this.btnSaveJpg);
            base.Controls.Add(this.btnVerify);
            base.Controls.Add(this.btnRegister);
            base.Controls.Add(this.btnOK);
            base.Controls.Add(this.Label2);
            base.Controls.Add(this.edtUserName);
            base.Controls.Add(this.Label1);
            base.Controls.Add(this.shapeContainer1);
            base.Icon = (Icon) resources.GetObject("$this.Icon");
            base.Name = "Form1";
            base.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "RensaBex SOLMETIX 3.0 C# Demo";
            base.ResumeLayout(false);
            base.PerformLayout();
        }

        /// <summary>
        /// Windows Forms needs a single-threaded apartment, and the sensor object is created on
        /// this thread as a field of the form.
        /// </summary>
        [STAThread]
        private static void Main()
        {
            // Blocks on the message loop until the form closes. Every handler below runs on this
            // thread.
            Application.Run(new Form1());
        }

        /// <summary>
        /// Shows what InitSensor returns, turned into text by the string concatenation. The sensor
        /// is not otherwise checked before the other buttons use it.
        /// </summary>
        private void btnInit_Click(object sender, EventArgs e)
        {
            MessageBox.Show("Init Result : " + this.axSolmetixMain2.InitSensor());
        }

        /// <summary>
        /// Loads the fixed English language file and reports the boolean result of SetLanguageFile.
        /// </summary>
        private void btnEnglish_Click(object sender, EventArgs e)
        {
            if (this.axSolmetixMain2.SetLanguageFile("Solmetix.en"))
            {
                MessageBox.Show("OK");
            }
            else
            {
                MessageBox.Show("Failed");
            }
        }

        /// <summary>
        /// Loads the fixed simplified Chinese language file and reports the boolean result of
        /// SetLanguageFile.
        /// </summary>
        private void btnCHS_Click(object sender, EventArgs e)
        {
            if (this.axSolmetixMain2.SetLanguageFile("Solmetix.chs"))
            {
                MessageBox.Show("OK");
            }
            else
            {
                MessageBox.Show("Failed");
            }
        }

        /// <summary>
        /// Loads the fixed traditional Chinese language file and reports the boolean result of
        /// SetLanguageFile.
        /// </summary>
        private void btnCHT_Click(object sender, EventArgs e)
        {
            if (this.axSolmetixMain2.SetLanguageFile("Solmetix.cht"))
            {
                MessageBox.Show("OK");
            }
            else
            {
                MessageBox.Show("Failed");
            }
        }

        /// <summary>
        /// The file name is handed to the sensor only when the dialog is answered with OK.
        /// </summary>
        private void btnSaveJpg_Click(object sender, EventArgs e)
        {
            // The JPG and BMP handlers share one SaveFileDialog, so each resets DefaultExt and
            // Filter before it shows the dialog. A name typed without an extension then gets the
            // matching one.
            this.SaveFileDialog1.DefaultExt = "jpg";
            this.SaveFileDialog1.Filter = "Jpeg files (*.jpg)|*.jpg|All files (*.*)|*.*";
            if (this.SaveFileDialog1.ShowDialog() == DialogResult.OK)
            {
                this.axSolmetixMain2.SaveFingerTemplateAsJPG(this.SaveFileDialog1.FileName);
            }
        }

        /// <summary>
        /// Saves the current template as a bitmap, through the same shared dialog, after it has
        /// been set up for .bmp files.
        /// </summary>
        private void btnSaveBmp_Click(object sender, EventArgs e)
        {
            this.SaveFileDialog1.DefaultExt = "bmp";
            this.SaveFileDialog1.Filter = "BMP  files (*.bmp)|*.bmp|All files (*.*)|*.*";
            if (this.SaveFileDialog1.ShowDialog() == DialogResult.OK)
            {
                this.axSolmetixMain2.SaveFingerTemplateAsBMP(this.SaveFileDialog1.FileName);
            }
        }

        /// <summary>
        /// Enrols from the live sensor. The templates stay inside the sensor object until btnOK
        /// writes them to the database, so OK is enabled only after Register succeeds.
        /// </summary>
        private void btnRegister_Click(object sender, EventArgs e)
        {
            // Both sensor properties are set on every click, before Register, so a value set by
            // btnRegTempIntoBuffer_Click does not carry over.
            this.axSolmetixMain2.IsAutoRegister = true;
            // The CheckFinger pattern is passed to the sensor as it is. It is read back after
            // Register and logged.
            this.axSolmetixMain2.CheckFinger = "0000000000";
            if (this.axSolmetixMain2.Register())
            {
                // FingerIndex is read only after a successful Register and is shown next to the
                // Finger Index label.
                this.lblFingerIndexResult.Text = Convert.ToString(this.axSolmetixMain2.FingerIndex);
                MessageBox.Show("Please enter your username");
                this.edtUserName.Focus();
                // Enabling OK here is the only way btnOK_Click becomes reachable, so it always
                // runs after a successful capture.
                this.btnOK.Enabled = true;
                this.listBox1.Items.Add("CheckFinger: " + this.axSolmetixMain2.CheckFinger);
            }
        }

        /// <summary>
        /// Saves the enrolment as one Users row per finger slot 1 to 10 that returned a non-null
        /// template. All rows share the same username and the current engine version as policy. For
        /// example, two enrolled fingers give two rows. If no slot returns a template, nothing is
        /// inserted, but the message still says a record was inserted.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            // Slots are numbered from 1 to 10 inclusive. k is passed straight to
            // GetRegFingerTemplate.
            for (int k = 1; k <= 10; k++)
            {
                // A null result means that slot holds no template and is skipped. Any other
                // string, even an empty one, is inserted.
                string regTemplate = this.axSolmetixMain2.GetRegFingerTemplate(k);
                if (regTemplate != null)
                {
                    // Each row opens and closes its own connection, also when the insert fails.
                    OleDbConnection connection = new OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False");
                    // Open runs before the try. If it throws, the handler ends without reaching
                    // Close, and rows already inserted for earlier slots stay in the table.
                    connection.Open();
                    try
                    {
                        string cmdText = "insert into Users (username, policy, fingertemplate) values (@edtUserName, @policy, @RegisterTemplate)";
                        OleDbCommand command = new OleDbCommand(cmdText, connection);
                        // OLE DB binds these parameters by position, not by name, so the order of the
                        // AddWithValue calls must follow the order of the VALUES list.
                        command.Parameters.AddWithValue("@edtUserName", this.edtUserName.Text);
                        command.Parameters.AddWithValue("@policy", this.g_sFPVer);
                        command.Parameters.AddWithValue("@RegisterTemplate", regTemplate);
                        // Each insert is its own statement with no transaction around it, so a
                        // failure part way through the loop leaves the earlier rows saved.
                        command.ExecuteNonQuery();
                    }
                    finally
                    {
                        connection.Close();
                    }
                }
            }
            // The templates are saved once; the next capture enables OK again.
            this.btnOK.Enabled = false;
            // Reached only when every insert has succeeded, since an exception in the loop leaves
            // the handler before this line.
            MessageBox.Show("Inserted  record");
            this.listBox1.Items.Add("Registered User : " + this.edtUserName.Text);
        }

        /// <summary>
        /// Captures one template from the sensor and searches the whole database for it. The
        /// template is kept in g_sFgr2.
        /// </summary>
        private void btnVerify_Click(object sender, EventArgs e)
        {
            if (this.axSolmetixMain2.GetVerTemplate())
            {
                string fgr = this.axSolmetixMain2.VerifyTemplate;
                this.g_sFgr2 = fgr;
                this.Verify(fgr);
            }
        }

        /// <summary>
        /// Image files are read at a fixed 500 DPI. The sensor is re-initialised after the template
        /// has been taken and before matching.
        /// </summary>
        private void btnLoadImage_Click(object sender, EventArgs e)
        {
            // The dialog result is not checked, so AddImageFile receives whatever FileName the
            // dialog holds after it closes.
            this.OpenFileDialog1.ShowDialog();
            // The template string is read only after AddImageFile reports success.
            if (this.axSolmetixMain2.AddImageFile(this.OpenFileDialog1.FileName, 500))
            {
                this.g_sFgr1 = this.axSolmetixMain2.GetTemplateString();
                this.axSolmetixMain2.InitSensor();
                this.Verify(this.g_sFgr1);
            }
            else
            {
                MessageBox.Show("Failed");
            }
        }

        /// <summary>
        /// 1:N search by linear scan. Rows are read in id order, and the first row whose template
        /// matches sFgr wins, so lower ids take precedence when several rows match. Rows of every
        /// policy are compared, whatever engine version is set now.
        /// </summary>
        private void Verify(string sFgr)
        {
            // These locals keep the current row while it is compared. matchedId alone carries the
            // result out of the loop.
            string regTemplate = "";
            string userId = "";
            string matchedId = "";
            bool matched = false;
            // The start and end lines let the log show how long the linear scan took.
            this.listBox1.Items.Add("Matching Start  " + DateTime.Now.ToString("f"));
            OleDbConnection connection = new OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False");
            connection.Open();
            try
            {
                // The order by id gives the lowest-id-wins rule. Without it the row order would be
                // left to the database.
                OleDbCommand command = new OleDbCommand("select * from users order by id", connection);
                OleDbDataReader reader = command.ExecuteReader();
                // Read is evaluated before the flag, so after a match one more row is advanced before
                // the loop stops. That row is not compared.
                while (reader.Read() && !matched)
                {
                    // The id is read through ToString, so any column type ends up as text in the
                    // log.
                    userId = reader["id"].ToString();
                    regTemplate = reader["fingertemplate"].ToString();
                    // MatchFinger takes the stored template first and the probe second. Every row
                    // costs one sensor call, so the time grows with the table size.
                    if (this.axSolmetixMain2.MatchFinger(regTemplate, sFgr))
                    {
                        matched = true;
                        matchedId = userId;
                    }
                    else
                    {
                        // Clearing the row values after a miss leaves them empty whenever the scan
                        // ends without a match.
                        userId = "";
                        regTemplate = "";
                    }
                }
                // The reader is closed only on the normal path. An exception goes straight to the
                // finally block, which closes the connection.
                reader.Close();
            }
            finally
            {
                connection.Close();
            }
            // The log shows the matched row id, or "False" when no row matched. This includes an
            // empty table.
            if (matchedId == "")
                matchedId = "False";
            // For example, a match on row 12 logs "Verified :12". A miss logs "Verified :False".
            this.listBox1.Items.Add("Verified :" + matchedId);
            this.listBox1.Items.Add("Matching End  " + DateTime.Now.ToString("f"));
            this.listBox1.Items.Add("--------------------------------------------------------------------------------");
        }

        /// <summary>
        /// Reads the threshold from the sensor into the box. Get followed by Set therefore writes
        /// the same value back.
        /// </summary>
        private void btnGet1to1_Click(object sender, EventArgs e)
        {
            this.edt1to1.Text = Convert.ToString(this.axSolmetixMain2.OneToOneThreshold);
            this.listBox1.Items.Add("OneToOneThreshold :" + this.edt1to1.Text);
        }

        /// <summary>
        /// Empty or non-numeric text is shown as an error, and the threshold is left unchanged.
        /// </summary>
        private void btnSet1to1_Click(object sender, EventArgs e)
        {
            try
            {
                // Convert.ToInt32 runs before the assignment, so bad text throws before the sensor
                // is touched.
                this.axSolmetixMain2.OneToOneThreshold = Convert.ToInt32(this.edt1to1.Text);
                this.listBox1.Items.Add("Set OneToOneThreshold :" + this.edt1to1.Text + "  OK");
            }
            catch (FormatException exception)
            {
                MessageBox.Show(exception.Message);
            }
        }

        /// <summary>
        /// Does nothing. A new selection takes effect only when Set Language is pressed.
        /// </summary>
        private void cboSetLanguage_SelectedIndexChanged(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Both radio handlers fire when the selection changes. Only the one that became checked
        /// acts, so the version is set once per change.
        /// </summary>
        private void rdbnine_CheckedChanged(object sender, EventArgs e)
        {
            // g_sFPVer and the sensor engine version are set together, so rows written afterwards
            // carry the version the sensor is using.
            if (this.rdbnine.Checked)
            {
                this.g_sFPVer = "9";
                this.axSolmetixMain2.SetFPEngineVersion(9);
            }
        }

        /// <summary>
        /// Stores "10" as text, which btnAddTempIntoBuffer_Click later compares with the policy
        /// column.
        /// </summary>
        private void rdbten_CheckedChanged(object sender, EventArgs e)
        {
            if (this.rdbten.Checked)
            {
                this.g_sFPVer = "10";
                this.axSolmetixMain2.SetFPEngineVersion(10);
            }
        }

        /// <summary>
        /// Maps the combo text to a language file name. Any text not listed, including text typed
        /// by hand, returns without calling the sensor and without a message.
        /// </summary>
        private void btnSetLanguage_Click(object sender, EventArgs e)
        {
            string languageFile;
            // The match is exact and case-sensitive. For example, "English" or "ENGLISH " reaches
            // the default branch and returns silently.
            switch (this.cboSetLanguage.Text)
            {
                case "ENGLISH":
                    languageFile = "Solmetix.en";
                    break;
                case "CHINESE SIMPLIFIED":
                    languageFile = "Solmetix.chs";
                    break;
                case "CHINESE TRADITIONAL":
                    languageFile = "Solmetix.cht";
                    break;
                case "MALAY":
                    languageFile = "Solmetix.my";
                    break;
                case "SPANISH":
                    languageFile = "Solmetix.sp";
                    break;
                case "ARABIC":
                    languageFile = "Solmetix.ar";
                    break;
                default:
                    return;
            }
            // The file name is passed as it is. Where it is looked for is up to SetLanguageFile.
            if (this.axSolmetixMain2.SetLanguageFile(languageFile))
            {
                MessageBox.Show("OK");
            }
            else
            {
                MessageBox.Show("Failed");
            }
        }

        /// <summary>
        /// The engine version is reapplied from the radio buttons before every file operation. This
        /// keeps it in step with g_sFPVer, which Register stores as policy.
        /// </summary>
        private void btnRegTplFromFile_Click(object sender, EventArgs e)
        {
            // Sets the engine version from the radio state without changing g_sFPVer. The two stay
            // in step because the radio handlers set both.
            if (this.rdbnine.Checked)
            {
                this.axSolmetixMain2.SetFPEngineVersion(9);
            }
            else
            {
                this.axSolmetixMain2.SetFPEngineVersion(10);
            }
            // The username is checked before the file dialog opens, because Register writes
            // edtUserName.Text into the row.
            if (string.IsNullOrEmpty(this.edtUserName.Text))
            {
                MessageBox.Show("Please enter your username");
            }
            else
            {
                // Cancelling the dialog registers nothing.
                if (this.OpenFileDialog1.ShowDialog() != DialogResult.OK)
                {
                    return;
                }
                // txtDPI must hold an integer, or Convert.ToInt32 throws and the error is shown. An
                // empty or null result means no template was extracted, and nothing is inserted.
                try
                {
                    // GetRegTemplateFromFile gets the chosen file and the integer DPI. With the
                    // default box value, the call gets 600.
                    string regTemplate = this.axSolmetixMain2.GetRegTemplateFromFile(this.OpenFileDialog1.FileName, Convert.ToInt32(this.txtDPI.Text));
                    if (!string.IsNullOrEmpty(regTemplate))
                    {
                        this.Register(regTemplate);
                    }
                }
                catch (FormatException exception)
                {
                    MessageBox.Show(exception.Message);
                }
            }
        }

        /// <summary>
        /// Inserts a single Users row for sFgr. The parameter order must follow the VALUES list, as
        /// in btnOK_Click.
        /// </summary>
        private void Register(string sFgr)
        {
            // Opens its own connection. An exception from Open or from the insert leaves this
            // method before the success message and the log line.
            OleDbConnection connection = new OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False");
            connection.Open();
            try
            {
                string cmdText = "insert into Users (username, policy, fingertemplate) values (@edtUserName, @policy, @RegisterTemplate)";
                OleDbCommand command = new OleDbCommand(cmdText, connection);
                command.Parameters.AddWithValue("@edtUserName", this.edtUserName.Text);
                command.Parameters.AddWithValue("@policy", this.g_sFPVer);
                command.Parameters.AddWithValue("@RegisterTemplate", sFgr);
                // The username comes from edtUserName at insert time, not from when the file was
                // chosen.
                command.ExecuteNonQuery();
            }
            finally
            {
                connection.Close();
            }
            // Shown only after ExecuteNonQuery has returned without throwing.
            MessageBox.Show("Inserted  record");
            this.listBox1.Items.Add("Registered User : " + this.edtUserName.Text);
        }

        private void btnVerTplFromFile_Click(object sender, EventArgs e)
        {
            // Applies the same engine version as registration, so a file template is made with the
            // engine chosen now, while Verify still compares against rows of every policy.
            if (this.rdbnine.Checked)
            {
                this.axSolmetixMain2.SetFPEngineVersion(9);
            }
            else
            {
                this.axSolmetixMain2.SetFPEngineVersion(10);
            }
            // Cancelling the dialog verifies nothing.
            if (this.OpenFileDialog1.ShowDialog() != DialogResult.OK)
            {
                return;
            }
            // Verification from a file uses its own DPI box, txtDPI1, which defaults to 500,
            // separately from the registration box. A DPI that is no number is shown as an error.
            try
            {
                // GetVerTemplateFromFile gets the chosen file and the integer from txtDPI1. With
                // the default box value, the call gets 500.
                string verTemplate = this.axSolmetixMain2.GetVerTemplateFromFile(this.OpenFileDialog1.FileName, Convert.ToInt32(this.txtDPI1.Text));
                if (!string.IsNullOrEmpty(verTemplate))
                {
                    this.Verify(verTemplate);
                }
            }
            catch (FormatException exception)
            {
                MessageBox.Show(exception.Message);
            }
        }

        /// <summary>
        /// Encrypt and Decrypt are used as a pair with the same txtKey value. Each writes into the
        /// other's text box, so pressing them in turn round-trips the text.
        /// </summary>
        private void btnEncrypt_Click_1(object sender, EventArgs e)
        {
            // Takes the text from txtStrEnc and the key from txtKey, and writes the result into
            // txtStrDec.
            this.txtStrDec.Text = this.axSolmetixMain2.Encrypt(this.txtStrEnc.Text, this.txtKey.Text);
        }

        private void btnDecrypt_Click_1(object sender, EventArgs e)
        {
            // Takes the text from txtStrDec and the same key, and writes the result back into
            // txtStrEnc.
            this.txtStrEnc.Text = this.axSolmetixMain2.Decrypt(this.txtStrDec.Text, this.txtKey.Text);
        }

        /// <summary>
        /// The sensor is initialised before each signal. The signal is then switched on and
        /// straight off again.
        /// </summary>
        private void btnPlayBeep_Click(object sender, EventArgs e)
        {
            // InitSensor is called here, so these buttons work without pressing Init first.
            this.axSolmetixMain2.InitSensor();
            this.axSolmetixMain2.PlayBeep(true);
            this.axSolmetixMain2.PlayBeep(false);
        }

        private void btnPlayGreen_Click(object sender, EventArgs e)
        {
            // Follows the same pattern as the beep: initialise, switch the green light on, then
            // switch it off straight away.
            this.axSolmetixMain2.InitSensor();
            this.axSolmetixMain2.PlayGreenLight(true);
            this.axSolmetixMain2.PlayGreenLight(false);
        }

        private void btnPlayRed_Click(object sender, EventArgs e)
        {
            // Follows the same pattern for the red light.
            this.axSolmetixMain2.InitSensor();
            this.axSolmetixMain2.PlayRedLight(true);
            this.axSolmetixMain2.PlayRedLight(false);
        }

        /// <summary>
        /// Every click frees the buffer of the last click, creates a new one and overwrites
        /// FHandle. Only rows whose policy equals the current engine version are added, each under
        /// its database id. A return of 0 from AddRegTemplateToBuffer counts as a failure.
        /// </summary>
        private void btnAddTempIntoBuffer_Click(object sender, EventArgs e)
        {
            string regfgr = "";
            // The sensor is initialised before the old buffer is freed and the new one created.
            this.axSolmetixMain2.InitSensor();
            // The handle from the last click is freed before it is replaced. On the first click,
            // FreeBuffer receives the default 0.
            this.axSolmetixMain2.FreeBuffer(this.FHandle);
            // FHandle now points at an empty buffer. If the query below fails, the buffer stays
            // empty and the handle is kept anyway.
            this.FHandle = this.axSolmetixMain2.CreateBuffer();
            int addedCount = 0;
            OleDbConnection connection = new OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False");
            try
            {
                connection.Open();
                // The policy parameter is compared as text. For example, with version 10 selected
                // only rows whose policy is "10" are loaded, and rows enrolled under 9 are left
                // out.
                OleDbCommand command = new OleDbCommand("SELECT * FROM USERS WHERE POLICY = @policy", connection);
                command.Parameters.AddWithValue("@policy", this.g_sFPVer);
                OleDbDataReader reader = command.ExecuteReader();
                while (reader.Read())
                {
                    // The id column must convert to Int32, because it becomes the buffer key that
                    // identification returns.
                    int userId = Convert.ToInt32(reader["id"].ToString());
                    regfgr = reader["fingertemplate"].ToString();
                    // Any nonzero return counts as success and is added to the total.
                    if (this.axSolmetixMain2.AddRegTemplateToBuffer(this.FHandle, userId, regfgr) == 0)
                    {
                        this.listBox1.Items.Add("Add User " + Convert.ToString(userId) + " failed");
                    }
                    else
                    {
                        addedCount++;
                    }
                }
                // On an exception the reader is not closed here. The connection is still closed in
                // the finally block.
                reader.Close();
            }
            catch (Exception exception)
            {
                MessageBox.Show(exception.Message);
            }
            finally
            {
                connection.Close();
            }
            // The list is cleared after the loop, so only the total count remains visible. An
            // error that ended the loop early has been shown.
            this.listBox1.Items.Clear();
            this.listBox1.Items.Add("Added Fingerprint to Buffer: " + addedCount.ToString());
        }

        /// <summary>
        /// Without a captured finger nothing is searched. -1 means no match. Any other value is the
        /// id the template was added under.
        /// </summary>
        private void btnIdentifyFromBuffer_Click(object sender, EventArgs e)
        {
            // GetVerTemplate captures a finger and fills VerifyTemplate. If it returns false, the
            // buffer is not searched and nothing is logged.
            if (!this.axSolmetixMain2.GetVerTemplate())
            {
                return;
            }
            // The search uses whatever buffer FHandle holds now. If the add button was never
            // pressed, that is the default 0.
            int userId = this.axSolmetixMain2.IdentificationTemplateFromBuffer(this.FHandle, this.axSolmetixMain2.VerifyTemplate);
            this.listBox1.Items.Add("--------------------------------------------------------------------------------");
            this.listBox1.Items.Add("Matching Start  " + DateTime.Now.ToString("f"));
            if (userId != -1)
            {
                // The number shown is the buffer key, which equals the database id for entries
                // loaded from the table.
                this.listBox1.Items.Add("Verified Fingerprint: " + userId.ToString());
            }
            else
            {
                this.listBox1.Items.Add("Verified failed!");
            }
            this.listBox1.Items.Add("Matching End  " + DateTime.Now.ToString("f"));
            this.listBox1.Items.Add("--------------------------------------------------------------------------------");
            // Both buffer text boxes are cleared after every identification, whether it matched or
            // not.
            this.txtUsernameBuffer.Text = "";
            this.txtUserIdBuffer.Text = "";
        }

        /// <summary>
        /// Enrols a live finger straight into the buffer under the id typed in txtUsernameBuffer,
        /// even though its label says User ID. Nothing is written to the database.
        /// </summary>
        private void btnRegTempIntoBuffer_Click(object sender, EventArgs e)
        {
            string duplicateId = "";
            // Starts as null so the finally block can tell whether the connection was ever
            // created.
            OleDbConnection connection = null;
            string userId = "";
            string regTemplate;
            // An empty id stops the handler before the database is opened or the sensor is used.
            if (this.txtUsernameBuffer.Text == "")
            {
                MessageBox.Show("Please enter your user name.");
                this.txtUsernameBuffer.Focus();
            }
            else
            {
                try
                {
                    connection = new OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False");
                    // Only the id column is read, for the duplicate check below.
                    OleDbCommand command = new OleDbCommand("select id from users", connection);
                    connection.Open();
                    OleDbDataReader reader = command.ExecuteReader();
                    // The duplicate check compares the database ids as text with the typed value.
                    // For example, "7" matches id 7, but "07" does not. Ids added only to the
                    // buffer are not checked.
                    while (reader.Read())
                    {
                        userId = reader["id"].ToString();
                        if (userId == this.txtUsernameBuffer.Text)
                        {
                            duplicateId = this.txtUsernameBuffer.Text;
                        }
                    }
                    if (duplicateId != "")
                    {
                        MessageBox.Show("Duplicate User ID. Please insert others ID.");
                    }
                    else
                    {
                        userId = this.txtUsernameBuffer.Text;
                        this.axSolmetixMain2.IsAutoRegister = true;
                        // The CheckFinger pattern is passed as it is, a different value from the
                        // one btnRegister_Click uses.
                        this.axSolmetixMain2.CheckFinger = "1000000000";
                        // Register runs only after the duplicate check has passed and while the
                        // connection is still open.
                        if (this.axSolmetixMain2.Register() && (userId != ""))
                        {
                            this.lblFingerIndexResult.Text = Convert.ToString(this.axSolmetixMain2.FingerIndex);
                            // RegisterTemplate is read straight after a successful Register.
                            // Slot-wise templates from GetRegFingerTemplate are not used on this
                            // path.
                            regTemplate = this.axSolmetixMain2.RegisterTemplate;
                            // The typed id must parse as Int32, otherwise Convert throws and the
                            // catch below shows the error.
                            if (this.axSolmetixMain2.AddRegTemplateToBuffer(this.FHandle, Convert.ToInt32(userId), regTemplate) == 0)
                            {
                                this.listBox1.Items.Add("Register template into buffer failed!");
                            }
                            else
                            {
                                this.listBox1.Items.Add("Register template into buffer succesful!");
                            }
                        }
                    }
                }
                catch (Exception exception)
                {
                    MessageBox.Show(exception.Message);
                }
                finally
                {
                    // connection is null only if its constructor threw. The null-conditional then
                    // skips Close.
                    connection?.Close();
                }
            }
        }

        /// <summary>
        /// Removes one entry by id from the buffer held in FHandle. A return of 0 means the removal
        /// failed.
        /// </summary>
        private void btnRemoveIdFromBuffer_Click(object sender, EventArgs e)
        {
            // TryParse sets userId, so this starting value is overwritten before use.
            int userId = 0;
            // Empty or non-numeric text asks for the id again.
            if (!int.TryParse(this.txtUserIdBuffer.Text, out userId))
            {
                MessageBox.Show("Please enter your user ID.");
                this.txtUserIdBuffer.Focus();
            }
            else
            {
                // For example, removing 12 takes out the entry added under key 12. The database
                // row is not touched, so the next add-all click loads it again.
                if (this.axSolmetixMain2.RemoveRegTemplateFromBuffer(this.FHandle, userId) == 0)
                {
                    this.listBox1.Items.Add("Remove ID from buffer failed!");
                }
                else
                {
                    this.listBox1.Items.Add("Remove ID from buffer succesful!");
                }
            }
        }
    }
}
