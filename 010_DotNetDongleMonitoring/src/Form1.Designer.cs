namespace DotNetDongleMonitoring
{
    partial class Form1 : System.Windows.Forms.Form
    {
        private System.Windows.Forms.Label labDongleState;
        private ENCX.Library m_library;
        private ENCX.DongleObserver m_notify;
        // Required designer variable
        private System.ComponentModel.Container components = null;

        public Form1()
        {
            InitializeComponent();
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.labDongleState = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // labDongleState
            // 
            this.labDongleState.Location = new System.Drawing.Point(12, 9);
            this.labDongleState.Name = "labDongleState";
            this.labDongleState.Size = new System.Drawing.Size(373, 162);
            this.labDongleState.TabIndex = 1;
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.ClientSize = new System.Drawing.Size(397, 180);
            this.Controls.Add(this.labDongleState);
            this.Name = "Form1";
            this.Text = "Dongle State";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.ResumeLayout(false);
        }
        #endregion

        protected override void Dispose( bool disposing )
        {
            if( disposing && (components != null) )
            {
                components.Dispose();
            }
            base.Dispose( disposing );
        }

        // The main entry point for the application.
        [System.STAThread]
        static void Main()
        {
            System.Windows.Forms.Application.EnableVisualStyles();
            System.Windows.Forms.Application.Run(new Form1());
        }

        private void OnDongleChanged()
        {
            UpdateDongleState();
        }

        // Update the Dongle State window based on the current state of library.Dongle
        private void UpdateDongleState()
        {
            switch(m_library.Dongle.State)
            {
                case ENCX.DongleState.DS_NotFound:
                    labDongleState.Text = "No Dongle found, please wait";

                    break;
                case ENCX.DongleState.DS_Exists:
                    labDongleState.Text = "A Dongle has been found, please wait";

                    break;
                case ENCX.DongleState.DS_Active:
                    // Construct an ENCSDK SenC Manager and call its UserPermit method
                    // to compute the User Permit for this dongle.

                    // First we construct the SenC manager object
                    var encManager = new ENCX.S57ManagerClass();
                    encManager.OpenSenc(m_library, "C:\\Program Files (x86)\\ENCX SDK\\Senc_Demo");
                    // Then we get the Permit
                    var permit = encManager.UserPermit();

                    labDongleState.Text = string.Format("A dongle is Active\n\n{0}\n\nENC User Permit {1}\n\nDongle number {2}",
                                   m_library.Dongle.DeviceName,
                                   permit,
                                   m_library.Dongle.SerialNumber);
                    break;
            }
        }
    }
}
