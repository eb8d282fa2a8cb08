/*
 * Exercises the main window's menu: the About box, the OK and Cancel paths of the Preferences
 * dialog against the persisted settings, and Exit with its cleanup of the temporary folder.
 */
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace metaIPod.Tests
{
    public class MenuTests
    {
        [Fact]
        public void AboutShowsTheAssemblysTitleVersionAndCompany()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = lib.Start();
                window.AboutToolStripMenuItem.PerformClick();
                // The About box opens without blocking, so the message loop is pumped once to let
                // it show before its state is read.
                Application.DoEvents();

                Form about = My.MyProject.Forms.AboutBox1;
                Assert.True(about.Visible);
                Assert.Equal("About meta-iPod", about.Text);
                // Controls.Find with true searches nested controls, so each label is found
                // wherever it sits in the layout.
                Assert.Equal("1.0", about.Controls.Find("Label2", true)[0].Text);
                Assert.Equal("meta-iPod", about.Controls.Find("LabelCompanyName", true)[0].Text);
                about.Close();
                window.Close();
            }
        }

        [Fact]
        public void PreferencesOkSavesBothSettingsAndCancelKeepsThem()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = lib.Start();
                // Starting from false makes the OK step below the only thing that can turn the
                // persisted setting on.
                My.MySettings.Default.enableDiskModeHijacking = false;

                TestLibrary.WhenShown<DLG_Preferences>(d =>
                {
                    d.chk_scanForLostTracks.Checked = false;
                    d.chk_enableDiskModeHijacking.Checked = true;
                    d.Cancel_Button.PerformClick();
                });
                window.PreferencesToolStripMenuItem.PerformClick();
                // Cancel leaves both values as they were: the scan flag as TestLibrary resets it,
                // and the hijacking setting as set above.
                Assert.True(GlobalVars.scanForLostTracksEnabled);
                Assert.False(My.MySettings.Default.enableDiskModeHijacking);

                TestLibrary.WhenShown<DLG_Preferences>(d =>
                {
                    Assert.True(d.chk_scanForLostTracks.Checked);
                    d.chk_scanForLostTracks.Checked = false;
                    d.chk_enableDiskModeHijacking.Checked = true;
                    d.OK_Button.PerformClick();
                });
                window.PreferencesToolStripMenuItem.PerformClick();
                Assert.False(GlobalVars.scanForLostTracksEnabled);
                // Reload reads the stored settings back, so this proves OK saved the value and did
                // not only change it in memory.
                My.MySettings.Default.Reload();
                Assert.True(My.MySettings.Default.enableDiskModeHijacking);

                // The saved value is restored so that later runs and tests start with hijacking
                // off.
                My.MySettings.Default.enableDiskModeHijacking = false;
                My.MySettings.Default.Save();
                window.Close();
            }
        }

        [Fact]
        public void ExitClosesTheWindowAndDeletesTheTempFolder()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = lib.Start();
                Directory.CreateDirectory(GlobalVars.tempFileFolderLocation);
                // A file inside the folder shows that Exit removes the folder together with its
                // contents, not only when it is empty.
                File.WriteAllText(GlobalVars.tempFileFolderLocation + "tempArt", "");

                window.ExitToolStripMenuItem.PerformClick();

                Assert.True(window.IsDisposed);
                Assert.False(Directory.Exists(GlobalVars.tempFileFolderLocation));
            }
        }
    }
}
