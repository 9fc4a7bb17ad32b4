using System;
using System.Windows.Forms;
using System.Drawing;

namespace RdpClient {
    partial class RdpClientForm : Form {
        private System.ComponentModel.IContainer components = null;
        private AxMSTSCLib.AxMsRdpClient5NotSafeForScripting rdpClient;

        protected override void Dispose(bool disposing) {
            if (disposing && (components != null))
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            SuspendLayout();
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(800, 600);
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            Name = "RdpClientForm";
            ShowIcon = false;
            ShowInTaskbar = false;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "RDPClient";
            FormClosed += RdpClientForm_FormClosed;
            Load += new EventHandler(this.RdpClientForm_Load);
            ResumeLayout(false);
        }
    }
    
    namespace Properties
    {
        [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "14.0.0.0")]
        internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
        {

            private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

            public static Settings Default
            {
                get
                {
                    return defaultInstance;
                }
            }
        }
    }
}
