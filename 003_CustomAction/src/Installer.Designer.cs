using System.ComponentModel;

namespace CustomAction
{
    public partial class Installer
    {
        private IContainer components = null;
        private const string baseUrl = "http://serv.vendor.example/cgi-bin/";

        [System.Diagnostics.DebuggerNonUserCode]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                    components.Dispose();
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
        }

        public Installer()
        {
            InitializeComponent();
        }
    }
}
