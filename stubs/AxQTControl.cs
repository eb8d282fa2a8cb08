// Stand-in for the QuickTime player ActiveX control (AxQTOControlLib.AxQTControl): a plain label
// that shows the file name of the media it was given in URL; it plays nothing.
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;

namespace AxQTOControlLib
{
    public class AxQTControl : Label, ISupportInitialize
    {
        string url;

        public string URL
        {
            get => url;
            set
            {
                url = value;
                Text = Path.GetFileName(value);
            }
        }

        // The ActiveX control's saved state; only kept.
        public AxHost.State OcxState { get; set; }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
