/*
 * Shows a chart control beside a web browser that describes whatever was clicked on the chart.
 * Setup constructs the library, opens a SENC folder into the manager, binds the draw object to
 * that manager, sets its initial area and then initialises the control with it. A chart click
 * sends pixel coordinates to the shared FeaturesAtPoint, which writes feature HTML into
 * webBrowser1 and keeps its own page history. The browser's context menu drives Home, Back and
 * Forward on that history. Dongle and catalogue observers refresh the label and repaint the chart,
 * as do the declutter checkboxes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using EncXControls;
using System.Runtime.InteropServices;

namespace EncFeaturesAtPoint
{
    /// <summary>
    /// Sample program to show ENCX features at a point.  The sample uses an ENCX viewer and
    /// HTML output from the ENCX SDK to display the data.
    /// </summary>
    public partial class FormEnc : Form
    {
        internal Label Label2;
        internal S57Control S57Control1;
        private WebBrowser webBrowser1;
        private SplitContainer splitContainer1;
        private ContextMenuStrip ContextMenuStripWB;
        private ToolStripMenuItem ContextMenuHome;
        private ToolStripMenuItem ContextMenuBack;
        private ToolStripMenuItem ContextMenuForward;
        private Button changeSencButton;
        private TextBox textSencPath;
        private CheckBox checkDeclutterText;
        private CheckBox checkDeclutterSoundings;

        private ENCX.Library m_lib = new ENCX.Library();
        private ENCX.S57Manager m_senc = new ENCX.S57Manager();
        
        private ENCX.S57Draw m_draw = new ENCX.S57Draw();
        private ENCX.DongleObserver m_notify = new ENCX.DongleObserver();
        private ENCX.S57CatalogueObserver m_catOb = new ENCX.S57CatalogueObserver();

        /// <summary>
        /// Shared by the chart click handler and the context menu handlers; its Browser is assigned
        /// during ENCX setup.
        /// </summary>
        private FeaturesAtPoint _featuresAtPoint = new FeaturesAtPoint();

        /// <summary>
        /// Constructor
        /// </summary>
        public FormEnc()
        {
            InitializeComponent();

            // Keep consistent font size
            Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);

            // Must follow InitializeComponent, because setup reads and writes textSencPath,
            // S57Control1, webBrowser1 and Label2.
            InitializeENCXControl();
        }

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

        private System.ComponentModel.IContainer components = null;
        
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.Label2 = new System.Windows.Forms.Label();
            this.webBrowser1 = new System.Windows.Forms.WebBrowser();
            this.ContextMenuStripWB = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.ContextMenuHome = new System.Windows.Forms.ToolStripMenuItem();
            this.ContextMenuBack = new System.Windows.Forms.ToolStripMenuItem();
            this.ContextMenuForward = new System.Windows.Forms.ToolStripMenuItem();
            this.S57Control1 = new EncXControls.S57Control();
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.changeSencButton = new System.Windows.Forms.Button();
            this.textSencPath = new System.Windows.Forms.TextBox();
            this.checkDeclutterText = new System.Windows.Forms.CheckBox();
            this.checkDeclutterSoundings = new System.Windows.Forms.CheckBox();
            this.ContextMenuStripWB.SuspendLayout();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.SuspendLayout();
            // 
            // Label2
            // 
            this.Label2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.Label2.Location = new System.Drawing.Point(411, 2);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(451, 26);
            this.Label2.TabIndex = 1;
            this.Label2.Text = "Need DS_Active for chart data to be displayed.";
            // 
            // webBrowser1
            // 
            this.webBrowser1.AllowWebBrowserDrop = false;
            this.webBrowser1.ContextMenuStrip = this.ContextMenuStripWB;
            this.webBrowser1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.webBrowser1.IsWebBrowserContextMenuEnabled = false;
            this.webBrowser1.Location = new System.Drawing.Point(0, 0);
            this.webBrowser1.MinimumSize = new System.Drawing.Size(20, 20);
            this.webBrowser1.Name = "webBrowser1";
            this.webBrowser1.ScriptErrorsSuppressed = true;
            this.webBrowser1.Size = new System.Drawing.Size(309, 780);
            this.webBrowser1.TabIndex = 5;
            this.webBrowser1.WebBrowserShortcutsEnabled = false;
            // 
            // ContextMenuStripWB
            // 
            this.ContextMenuStripWB.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.ContextMenuHome,
            this.ContextMenuBack,
            this.ContextMenuForward});
            this.ContextMenuStripWB.Name = "ContextMenuStripWB";
            this.ContextMenuStripWB.Size = new System.Drawing.Size(118, 70);
            this.ContextMenuStripWB.Opening += new System.ComponentModel.CancelEventHandler(this.OnMenuOpening);
            // 
            // ContextMenuHome
            // 
            this.ContextMenuHome.Name = "ContextMenuHome";
            this.ContextMenuHome.Size = new System.Drawing.Size(117, 22);
            this.ContextMenuHome.Text = "Home";
            this.ContextMenuHome.Click += new System.EventHandler(this.OnGoHome);
            // 
            // ContextMenuBack
            // 
            this.ContextMenuBack.Name = "ContextMenuBack";
            this.ContextMenuBack.Size = new System.Drawing.Size(117, 22);
            this.ContextMenuBack.Text = "Back";
            this.ContextMenuBack.Click += new System.EventHandler(this.OnGoBack);
            // 
            // ContextMenuForward
            // 
            this.ContextMenuForward.Name = "ContextMenuForward";
            this.ContextMenuForward.Size = new System.Drawing.Size(117, 22);
            this.ContextMenuForward.Text = "Forward";
            this.ContextMenuForward.Click += new System.EventHandler(this.OnGoForward);
            // 
            // S57Control1
            // 
            this.S57Control1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.S57Control1.Location = new System.Drawing.Point(0, 0);
            this.S57Control1.Name = "S57Control1";
            this.S57Control1.Size = new System.Drawing.Size(545, 780);
            this.S57Control1.TabIndex = 3;
            // 
            // splitContainer1
            // 
            this.splitContainer1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.splitContainer1.Location = new System.Drawing.Point(4, 53);
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.S57Control1);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.webBrowser1);
            this.splitContainer1.Size = new System.Drawing.Size(858, 758);
            this.splitContainer1.SplitterDistance = 545;
            this.splitContainer1.TabIndex = 6;
            // 
            // changeSencButton
            // 
            this.changeSencButton.Location = new System.Drawing.Point(376, 3);
            this.changeSencButton.Name = "changeSencButton";
            this.changeSencButton.Size = new System.Drawing.Size(29, 19);
            this.changeSencButton.TabIndex = 8;
            this.changeSencButton.Text = "...";
            this.changeSencButton.UseVisualStyleBackColor = true;
            this.changeSencButton.Click += new System.EventHandler(this.changeSencButton_Click);
            // 
            // textSencPath
            // 
            this.textSencPath.Location = new System.Drawing.Point(4, 2);
            this.textSencPath.Name = "textSencPath";
            this.textSencPath.ReadOnly = true;
            this.textSencPath.Size = new System.Drawing.Size(366, 20);
            this.textSencPath.TabIndex = 7;
            // 
            // checkDeclutterText
            // 
            this.checkDeclutterText.AutoSize = true;
            this.checkDeclutterText.Location = new System.Drawing.Point(4, 30);
            this.checkDeclutterText.Name = "checkDeclutterText";
            this.checkDeclutterText.TabIndex = 9;
            this.checkDeclutterText.Text = "Declutter text";
            this.checkDeclutterText.UseVisualStyleBackColor = true;
            this.checkDeclutterText.CheckedChanged += new System.EventHandler(this.checkDeclutterText_CheckedChanged);
            // 
            // checkDeclutterSoundings
            // 
            this.checkDeclutterSoundings.AutoSize = true;
            this.checkDeclutterSoundings.Location = new System.Drawing.Point(110, 30);
            this.checkDeclutterSoundings.Name = "checkDeclutterSoundings";
            this.checkDeclutterSoundings.TabIndex = 10;
            this.checkDeclutterSoundings.Text = "Declutter soundings";
            this.checkDeclutterSoundings.UseVisualStyleBackColor = true;
            this.checkDeclutterSoundings.CheckedChanged += new System.EventHandler(this.checkDeclutterSoundings_CheckedChanged);
            // 
            // FormEnc
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.ClientSize = new System.Drawing.Size(864, 813);
            this.Controls.Add(this.checkDeclutterSoundings);
            this.Controls.Add(this.checkDeclutterText);
            this.Controls.Add(this.changeSencButton);
            this.Controls.Add(this.textSencPath);
            this.Controls.Add(this.splitContainer1);
            this.Controls.Add(this.Label2);
            this.Name = "FormEnc";
            this.Text = "ENCX Sample - using the ENC control from C#";
            this.ContextMenuStripWB.ResumeLayout(false);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// The WebBrowser control needs a single-threaded apartment, so Main must carry this
        /// attribute.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new FormEnc());
        }

        private string DefaultSencPath()
        {
            // A 64-bit OS uses the x86 Program Files folder and a 32-bit OS uses Program Files,
            // giving for example "<Program Files (x86)>\ENCX SDK\senc_demo".
            return System.IO.Path.Combine(Environment.Is64BitOperatingSystem ? Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) : Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "ENCX SDK", "senc_demo"); 
        }

        /// <summary>
        /// Opens the SENC of the SencPath setting (else the default folder) on the Humber, and
        /// wires the control, the observers, the click and the page browser to this form.
        /// </summary>
        private void InitializeENCXControl()
        {
            // The library is constructed first because OpenSenc passes it to OpenSenc2 and the
            // control uses its Dongle.
            m_lib.Construct("", "");
            string sencPath = System.Configuration.ConfigurationManager.AppSettings["SencPath"];
            // A missing, empty or whitespace-only SencPath setting falls back to the default
            // folder.
            textSencPath.Text = string.IsNullOrWhiteSpace(sencPath) ? DefaultSencPath() : sencPath;
            // If opening fails, a message box is shown and setup carries on, so the chart may have
            // no data.
            OpenSenc(textSencPath.Text);
            m_draw.SetManager(m_senc);

            var newPosition = new ENCX.GeoRect();
            newPosition.LatN = 53.8;
            newPosition.LonW = -0.45;
            newPosition.LatS = 53.55;
            newPosition.LonE = 0.15;
            m_draw.SetPositionAndScale(newPosition);
            S57Control1.Init(m_draw, m_lib.Dongle);

            m_notify.Register(m_lib.Dongle);
            m_notify.OnDongleChangeEvt += m_notify_OnDongleChangeEvt;
            m_catOb.Register(m_senc);
            m_catOb.OnChanged += CatChanged;
            S57Control1.MouseClick += OnControlMouseClick;
            // Setting Browser loads the blank default page and hooks navigation. Until it is set,
            // SetPosition and the history methods throw.
            _featuresAtPoint.Browser = webBrowser1;
            // The label is filled once here. After that, only dongle change events update it.
            UpdateDongleLabel();
        }

        private void OpenSenc(string sencPath)
        {
            try
            {
                var initialData = new ENCX.S57ManagerInitialisationData();
                initialData.SencPath = sencPath;
                m_senc.OpenSenc2(m_lib, initialData);
            }
            catch (COMException ce)
            {
                // A COM error shows only its message, while any other exception shows its full
                // text, including the stack trace.
                MessageBox.Show("Error when opening SENC:\n\n" + ce.Message);
            }
            catch (Exception exc)
            {
                MessageBox.Show("Error when opening SENC:\n\n" + exc.ToString());
            }
        }

        private void CatChanged()
        {
            S57Control1.Invalidate();
        }

        private void OnControlMouseClick(object sender, MouseEventArgs e)
        {
            // Each click clears the page history and loads the generator's home page. If that
            // throws, the default HTML is shown instead.
            _featuresAtPoint.SetPosition(m_draw, e.X, e.Y);
        }

        private void checkDeclutterText_CheckedChanged(object sender, EventArgs e)
        {
            // Changing a display setting does not redraw by itself, so the control is invalidated.
            m_draw.DisplaySettings.DeclutterText = checkDeclutterText.Checked;
            S57Control1.Invalidate();
        }

        private void checkDeclutterSoundings_CheckedChanged(object sender, EventArgs e)
        {
            m_draw.DisplaySettings.DeclutterSoundings = checkDeclutterSoundings.Checked;
            S57Control1.Invalidate();
        }

        private void m_notify_OnDongleChangeEvt()
        {
            UpdateDongleLabel();
            S57Control1.Invalidate();
        }

        private void UpdateDongleLabel()
        {
            Label2.Text = "Dongle " + m_lib.Dongle.DeviceName + "\r\n";
            Label2.Text += "State " + m_lib.Dongle.State.ToString();
        }

        private void OnGoHome(object sender, EventArgs e)
        {
            _featuresAtPoint.GoHome();
        }

        private void OnGoBack(object sender, EventArgs e)
        {
            _featuresAtPoint.GoBack();
        }

        private void OnGoForward(object sender, EventArgs e)
        {
            _featuresAtPoint.GoForward();
        }

        private void OnMenuOpening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Home is always enabled; GoHome does nothing while the default HTML is displayed.
            ContextMenuHome.Enabled = true;
            ContextMenuBack.Enabled = _featuresAtPoint.CanGoBack;
            ContextMenuForward.Enabled = _featuresAtPoint.CanGoForward;
        }

        private void changeSencButton_Click(object sender, EventArgs e)
        {
            FolderBrowserDialog dlg = new FolderBrowserDialog();
            // The dialog opens at the current path. Cancelling leaves both the path and the open
            // SENC unchanged.
            dlg.SelectedPath = textSencPath.Text;
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                textSencPath.Text = dlg.SelectedPath;
                // The same manager is reopened, and the draw object already refers to it, so it is
                // not rebound.
                OpenSenc(textSencPath.Text);
            }
            // The dialog is disposed whatever result it returned.
            dlg.Dispose();
        }
    }
}
