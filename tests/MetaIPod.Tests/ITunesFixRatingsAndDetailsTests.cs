/*
 * Drives the rating and track-details dialogs end to end against a temporary library file and
 * tagged WAV files, then reads the library XML and the file tags back to check what was written.
 * Each test registers a WhenShown handler before the click that opens a modal dialog, because
 * ShowDialog blocks and only the handler's timer, ticking inside the modal loop, can act on the
 * dialog and close it. Ratings use 20 per star: 100 shows as 5 stars, 40 shows as 2, and 4.5 stars
 * is saved as 90.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Linq;
using Xunit;

namespace metaIPod.Tests
{
    public class ITunesFixRatingsAndDetailsTests
    {
        [Fact]
        public void AcceptAllWritesTheSuggestedRatingsOfUnratedTracksIntoITunes()
        {
            using (var lib = new TestLibrary())
            {
                string a = lib.Song("a.wav", "A", "Band", "X"), b = lib.Song("b.wav", "B", "Band", "X"), c = lib.Song("c.wav", "C", "Band", "X");
                lib.Write("<track name='A' playedCount='30' location='" + a + "'/><track name='B' location='" + b + "'/>" +
                          "<track name='C' rating='60' playedCount='5' skippedCount='5' location='" + c + "'/>");
                MainWindow window = lib.Start();
                lib.Analyze(window);
                // A and B have no rating attribute, so two tracks are unrated, while C is rated 60
                // and must come back unchanged.
                Assert.Equal("2", window.Label3.Text);

                TestLibrary.WhenShown<DLG_AutoAssignRatings>(d =>
                {
                    // Column 4 holds the suggested stars. A's 30 plays stand far above the other
                    // tracks and earn 5. B has no plays or skips, so it gets no suggestion and its
                    // cell stays blank.
                    Assert.Equal(new[] { "5", "" }, d.ListView1.Items.Cast<ListViewItem>().Select(i => i.SubItems[4].Text));
                    d.btn_AcceptAll.PerformClick();
                    d.OK_Button.PerformClick();
                });
                window.btn_autoAssignRatings.PerformClick();

                // Accepting writes 100 (5 stars × 20) for A. B's blank suggestion leaves it at 0,
                // and C's existing 60 is not overwritten.
                Assert.Equal(new[] { 100, 0, 60 }, XDocument.Load(lib.LibraryFile).Root.Elements("track").Select(t => (int)t.Attribute("rating")));
                // Only B is still unrated, so the count on the main window falls to 1 once the
                // dialog closes.
                Assert.Equal("1", window.Label3.Text);
                window.Close();
            }
        }

        [Fact]
        public void TheSuggestedRatingFollowsPlayAndSkipCountsAgainstTheLibraryAverages()
        {
            // Average plays 20, average skips 2, so the library's play/skip ratio is 10.
            int[,] playsAndSkips = { { 81, 5 }, { 32, 1 }, { 30, 2 }, { 12, 1 }, { 2, 2 }, { 6, 0 }, { 1, 4 }, { 4, 1 }, { 12, 2 } };
            // Nine tracks carrying only play and skip counts replace the library, so the rules see
            // nothing else. Plays sum to 180 and skips to 18, which over nine tracks gives the
            // averages stated above.
            GlobalVars.iTunesLibraryTracks = Enumerable.Range(0, 9).Select(i => new itLibTrack { itPlayCount = playsAndSkips[i, 0], itSkipCount = playsAndSkips[i, 1] }).ToArray();

            // getAssignments is private, so it is invoked by reflection on a new dialog. The test
            // then reads its results from each track's autoRatingAssignment.
            typeof(DLG_AutoAssignRatings).GetMethod("getAssignments", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(new DLG_AutoAssignRatings(), null);

            // over twice the average plays; above-average plays with ratio over 15 and twice the
            // library's; above-average plays with ratio 15; over 10 plays with ratio 12; under 5
            // plays and skips; no skips; ratio under a 3.5th of the library's; at most half; else.
            Assert.Equal(new[] { 100, 100, 80, 100, 0, 100, 20, 40, 60 }, GlobalVars.iTunesLibraryTracks.Select(t => t.autoRatingAssignment));
        }

        // A library of one track whose iTunes name differs from its file's title, with a 4x3
        // artwork or none; the details window is opened from the Mismatched Metadata dialog as a
        // double-click on its row does.
        static void InDetailsOfAMismatchedTrack(TestLibrary lib, bool withArt, Action<DLG_ViewTrackDetails> act)
        {
            // The tag title "Old Name", set against the library name "New Name", is what puts this
            // track in the Mismatched Metadata list.
            string song = lib.Song("song.wav", "Old Name", "Band", "First");
            // The artwork file sits in a folder named after the library file plus ".artwork", and
            // the track's artwork attribute names it relative to that folder.
            if (withArt)
                TestLibrary.Image(lib.LibraryFile + ".artwork/1.png", 4, 3, ImageFormat.Png);
            lib.Write("<track id='1' name='New Name' artist='Band' album='First' rating='40' location='" + song + "'" + (withArt ? " artwork='1.png'" : "") + "/>");
            MainWindow window = lib.Start();
            lib.Analyze(window);
            TestLibrary.WhenShown<DLG_FixMismatchMetadata>(d =>
            {
                // This handler is registered before the row is activated, so its timer finds the
                // details dialog once it opens. Closing the mismatch dialog afterwards lets the
                // ShowDialog started by the button click below return.
                TestLibrary.WhenShown<DLG_ViewTrackDetails>(v => { act(v); d.Close(); });
                d.ListView1.Items[0].Selected = true;
                TestLibrary.Raise(d.ListView1, "OnItemActivate");
            });
            window.btn_FixMismatchMetadata.PerformClick();
            window.Close();
        }

        [Fact]
        public void SavingTheDetailsWindowWritesITunesAndTheFileTags()
        {
            using (var lib = new TestLibrary())
            {
                InDetailsOfAMismatchedTrack(lib, false, v =>
                {
                    // The window shows the iTunes name beside the file's tag title. It also shows
                    // the rating 40 as 2 stars and the file name as the player control's text.
                    Assert.Equal(new[] { "New Name", "Old Name", "2", "song.wav" }, new[] { v.tboxName.Text, v.tbx_Name.Text, v.tboxRating.Text, v.AxQTControl1.Text });
                    v.tboxName.Text = "iTunes Name";
                    // "four" is not a number, so the first save is expected to fail.
                    v.tboxRating.Text = "four";
                    v.tbx_Name.Text = "Tag Name";
                    v.tbx_Genre.Text = "Jazz";
                    // A failed save says why and keeps the window open.
                    TestLibrary.WhenShown<Form>(m => m.Close(), m => m != v && m.Text == v.Text);
                    v.OK_Button.PerformClick();
                    Assert.True(v.Visible);
                    // 4.5 stars is accepted and stored as 4.5 × 20 = 90, which is checked against
                    // the library file below.
                    v.tboxRating.Text = "4.5";
                    v.OK_Button.PerformClick();
                    // Mono keeps the message box among the window's owned forms; released here, not by a
                    // finalizer when the test domain unloads.
                    v.Dispose();
                });

                XElement track = XDocument.Load(lib.LibraryFile).Root.Element("track");
                Assert.Equal(new[] { "iTunes Name", "90" }, new[] { (string)track.Attribute("name"), (string)track.Attribute("rating") });
                // The artist tag was not edited, so it must still read Band, while the title and
                // genre take the new values.
                using (TagLib.File file = TagLib.File.Create(Path.Combine(lib.Folder, "song.wav")))
                    Assert.Equal(new[] { "Tag Name", "Band", "Jazz" }, new[] { file.Tag.Title, file.Tag.FirstPerformer, file.Tag.FirstGenre });
            }
        }

        [Fact]
        public void NewArtFromAFileLandsInTheLibraryAndEnlargeShowsIt()
        {
            using (var lib = new TestLibrary())
            {
                // The new picture is 5 × 6 so it can be told apart from the 4 × 3 artwork the
                // track starts with.
                string newArt = TestLibrary.Image(Path.Combine(lib.Folder, "new.jpg"), 5, 6, ImageFormat.Jpeg);
                InDetailsOfAMismatchedTrack(lib, true, v =>
                {
                    Assert.Equal(new Size(4, 3), v.picBox_AlbumArt.Image.Size);
                    // PickFile registers its handler first, and the label click below then opens
                    // the open-file dialog that the handler answers.
                    TestLibrary.PickFile(v.ofd_SelectNewAlbumArt, newArt);
                    TestLibrary.Raise(v.lbl_selectNewAlbumArt, "OnClick");
                    TestLibrary.Raise(v.lbl_EnlargeArt, "OnClick");
                    DLG_ViewImage enlarged = My.MyProject.Forms.DLG_ViewImage;
                    Assert.True(enlarged.Visible);
                    Assert.Equal(new Size(5, 6), enlarged.picBox_Image.Image.Size);
                    // Loading a track again disposes the window's own image, not the enlarged one.
                    iTunesLib.IITFileOrCDTrack track = GlobalVars.iTunesLibraryTracks[0].itTrackData;
                    v.loadTrackInfo(ref track);
                    // Reading Width on a disposed GDI+ image throws, so this line only passes if
                    // the reload left the enlarged image alone.
                    Assert.Equal(5, enlarged.picBox_Image.Image.Width);
                    enlarged.Close();
                    v.Cancel_Button.PerformClick();
                });

                // Cancel was clicked, yet the new art is in the library, so picking it writes it
                // at once; the file is named after the track id, 1.
                Assert.Equal("1.jpg", (string)XDocument.Load(lib.LibraryFile).Root.Element("track").Attribute("artwork"));
                Assert.True(File.Exists(lib.LibraryFile + ".artwork/1.jpg"));
            }
        }
    }
}
