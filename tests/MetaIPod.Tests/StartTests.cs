/*
 * Checks what MainWindow shows on opening, before any analysis: its two data sources and the
 * library's track count.
 */
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace metaIPod.Tests
{
    public class StartTests
    {
        [Fact]
        public void StartListsTheDataSourcesAndTheLibrarysTrackCount()
        {
            using (var lib = new TestLibrary())
            {
                string a = lib.Song("a.wav", "A", "Artist", "Album");
                lib.Write("<track id='1' name='A' location='" + a + "'/><track id='2' name='B' location='" + a + "'/>" +
                          "<track id='3' name='C' location='/nowhere/c.wav'/>");

                MainWindow window = lib.Start();

                Assert.Equal(new[] { "iTunes Music Library", "My Music Folder" }, window.lv_connectedIPods.Items.Cast<ListViewItem>().Select(i => i.Text));
                // All three entries count, even the one whose file is missing and the two that
                // share a file.
                Assert.Equal("3", window.Label10.Text);
                window.Close();
            }
        }
    }
}
