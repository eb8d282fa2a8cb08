/*
 * Tests the Tracks Without Art dialog on a two-track album. Art picked through the art downloader
 * is kept in a pending location shared by the whole album and previewed there. It is added to the
 * library only on OK, and Cancel drops it. Auto spread copies one track's existing art to its
 * album mate. OK also moves art left pending in the temporary iPod image folder into the artwork
 * folder. Results are read from the library file's artwork attributes and the main window's no-art
 * count.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Xunit;

namespace metaIPod.Tests
{
    public class NoArtTests
    {
        // Two tracks of one album, "Band - First"; the first has the given artwork attribute.
        static MainWindow StartOnAlbum(TestLibrary lib, string firstArtwork)
        {
            string one = lib.Song("music/one.wav", "One", "Band", "First");
            string two = lib.Song("music/two.wav", "Two", "Band", "First");
            // Both tracks share artist and album, which is what lets art given to one of them
            // spread to the other.
            lib.Write("<track id='1' name='One' artist='Band' album='First' location='" + one + "'" +
                      (firstArtwork == null ? "" : " artwork='" + firstArtwork + "'") + "/>" +
                      "<track id='2' name='Two' artist='Band' album='First' location='" + two + "'/>");
            MainWindow window = lib.Start();
            lib.Analyze(window);
            return window;
        }

        /// <summary>The artwork attribute of each track in the library file, in id order.</summary>
        static string[] Artwork(TestLibrary lib)
        {
            // Elements are read in file order, which matches id order because the tracks are
            // written by id.
            return XDocument.Load(lib.LibraryFile).Root.Elements("track").Select(t => (string)t.Attribute("artwork")).ToArray();
        }

        /// <summary>Selects the first row, double-clicks it and picks the image in the art dialog that opens.</summary>
        static void PickArt(DLG_FixNoArtTracks dialog, string image)
        {
            dialog.ListView1.Items[0].Selected = true;
            // The downloader form is modal, so its handler is registered before the double-click
            // that opens it. Setting ImagePath and clicking the accept button answers it as a
            // choice of that image would.
            TestLibrary.WhenShown<AlbumArtDownloader.MainForm>(f =>
            {
                f.ImagePath = image;
                ((Button)f.AcceptButton).PerformClick();
            });
            TestLibrary.Raise(dialog.ListView1, "OnDoubleClick");
        }

        [Fact]
        public void PickedArtIsPreviewedSpreadToTheAlbumAndAddedToTheTracksOnOk()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = StartOnAlbum(lib, null);
                string picked = TestLibrary.Image(Path.Combine(lib.Folder, "cover.png"), 4, 4, ImageFormat.Png);
                TestLibrary.WhenShown<DLG_FixNoArtTracks>(d =>
                {
                    PickArt(d, picked);
                    string pending = GlobalVars.iTunesLibraryTracks[0].tempArtworkLocation;
                    // The pending file lives under the artwork directory, with a name made of
                    // album by artist: "First by Band".
                    Assert.StartsWith(GlobalVars.targetArtworkDirectory + "First by Band", pending);
                    // The second track was never picked, so its sharing the same location shows
                    // the art spread to the whole album.
                    Assert.Equal(pending, GlobalVars.iTunesLibraryTracks[1].tempArtworkLocation);
                    d.ListView1.Items[1].Selected = true;
                    Assert.Equal(pending, d.PictureBox1.ImageLocation);
                    // The PictureBox may finish loading after its ImageLocation is set, so the
                    // test waits until the 4-pixel-wide image has arrived.
                    TestLibrary.WaitFor(() => d.PictureBox1.Image?.Width == 4);
                    d.OK_Button.PerformClick();
                });
                window.btn_FixTracksWithoutArt.PerformClick();

                // Each track gets an artwork file named by its id, and the main window's no-art
                // count drops to 0.
                Assert.Equal(new[] { "1.jpg", "2.jpg" }, Artwork(lib));
                Assert.Equal("0", window.Label22.Text);
                window.Close();
            }
        }

        [Fact]
        public void CancelDropsThePickedArt()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = StartOnAlbum(lib, null);
                string picked = TestLibrary.Image(Path.Combine(lib.Folder, "cover.png"), 4, 4, ImageFormat.Png);
                TestLibrary.WhenShown<DLG_FixNoArtTracks>(d =>
                {
                    PickArt(d, picked);
                    d.Cancel_Button.PerformClick();
                });
                window.btn_FixTracksWithoutArt.PerformClick();

                // Cancel clears the pending location on every track, so nothing is left for a
                // later OK to apply.
                Assert.True(GlobalVars.iTunesLibraryTracks.All(t => t.tempArtworkLocation == null));
                Assert.Equal(new string[] { null, null }, Artwork(lib));
                window.Close();
            }
        }

        [Fact]
        public void AutoSpreadOnAFreshArtworkFolderGivesATrackTheArtOfItsAlbumMate()
        {
            using (var lib = new TestLibrary())
            {
                string folder = GlobalVars.targetArtworkDirectory;
                // Deleting the artwork folder makes the auto spread run on a folder that does not
                // exist yet.
                if (Directory.Exists(folder))
                    Directory.Delete(folder, true);
                // Only the first track starts with art, and its attribute names a PNG file in the
                // test folder.
                MainWindow window = StartOnAlbum(lib, TestLibrary.Image(Path.Combine(lib.Folder, "cover.png"), 4, 4, ImageFormat.Png));
                TestLibrary.WhenShown<DLG_FixNoArtTracks>(d =>
                {
                    d.btn_AutoSpreadArt.PerformClick();
                    // The spread runs while a progress bar is showing, so OK waits until the bar
                    // is hidden.
                    TestLibrary.WaitFor(() => !d.ProgressBar1.Visible);
                    d.OK_Button.PerformClick();
                });
                window.btn_FixTracksWithoutArt.PerformClick();

                // The second track now has art named by its id, and no track in the album is left
                // without art.
                Assert.Equal("2.jpg", Artwork(lib)[1]);
                Assert.Equal("0", window.Label22.Text);
                window.Close();
            }
        }

        [Fact]
        public void OkMovesArtFromTheTempFolderIntoAnArtworkFolderAlreadyPresentAndAppliesIt()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = StartOnAlbum(lib, null);
                Directory.CreateDirectory(GlobalVars.targetArtworkDirectory);
                // Pending art where the iPod scan leaves it.
                Directory.CreateDirectory(GlobalVars.tempFileFolderLocation + "iPodImages");
                string scanned = TestLibrary.Image(GlobalVars.tempFileFolderLocation + @"iPodImages\0.jpg", 4, 4, ImageFormat.Png);
                // Setting the pending location directly puts the first track in the state the iPod
                // scan leaves, without running a scan.
                GlobalVars.iTunesLibraryTracks[0].tempArtworkLocation = scanned;
                TestLibrary.WhenShown<DLG_FixNoArtTracks>(d => d.OK_Button.PerformClick());
                window.btn_FixTracksWithoutArt.PerformClick();

                // Only the track with pending art gains an artwork attribute, and the second track
                // stays without one.
                Assert.Equal(new[] { "1.jpg", null }, Artwork(lib));
                // The scanned file is gone from the temporary folder, so OK moved it instead of
                // copying it.
                Assert.False(File.Exists(scanned));
                window.Close();
            }
        }
    }
}
