using System;

namespace DotNetDongleMonitoring
{
    partial class Form1
    {
        // Creates the library, watches its dongle and shows the current state.
        private void Form1_Load(object sender, EventArgs e)
        {
            m_library = new ENCX.Library();
            m_library.Construct("", "");
            m_notify = new ENCX.DongleObserver();
            m_notify.Register(m_library.Dongle);
            m_notify.OnDongleChangeEvt += OnDongleChanged;
            UpdateDongleState();
        }
    }
}
