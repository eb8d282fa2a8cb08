/*
 * Works the no-location and lost-track dialogs on a test library, then reads the library XML back
 * through LibraryTracks to see what OK wrote. No-location tracks point at a file that is missing.
 * Lost tracks are files in the library folder that no track points to. The window's Label13 and
 * Label18 counters are checked before and after each dialog.
 */
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Xunit;

namespace metaIPod.Tests
{
    public class ITunesFixNoLocationAndLostTests
    {
        /// <summary>
        /// Returns the library XML's top-level track elements in file order, as written after OK.
        /// </summary>
        static XElement[] LibraryTracks(TestLibrary lib)
        {
            return XElement.Load(lib.LibraryFile).Elements("track").ToArray();
        }

        static string Track(string name, string location)
        {
            return "<track name='" + name + "' artist='Band' album='First' location='" + location + "'/>";
        }

        /// <summary>
        /// Returns the text of one column for every row in list order; column 0 is the item's own
        /// text.
        /// </summary>
        static string[] Column(ListView list, int column)
        {
            return list.Items.Cast<ListViewItem>().Select(i => i.SubItems[column].Text).ToArray();
        }

        [Fact]
        public void NoLocationOkReAddsAnAutoFoundTrackWithItsPlayCountAndDeletesTheOneQueuedAfterAResetByHand()
        {
            using (var lib = new TestLibrary())
            {
                // Same file name, but in Moved rather than Old, where the library looks for it;
                // auto-find is expected to find it in Moved.
                string moved = lib.Song("music/Moved/gone.wav", "Gone", "Band", "First");
                string wrong = lib.Song("elsewhere/wrong.wav", "Wrong", "Band", "First");
                string old = Path.Combine(lib.Folder, "music/Old/gone.wav");
                lib.Write("<track id='1' name='Gone' artist='Band' album='First' genre='Rock' rating='80' playedCount='7' location='" + old + "'/>" +
                          "<track id='2' name='Dead' artist='Band' location='" + Path.Combine(lib.Folder, "dead.wav") + "'/>");
                MainWindow window = lib.Start();
                lib.Analyze(window);
                Assert.Equal("2", window.Label13.Text);

                TestLibrary.WhenShown<DLG_FixNoLocationTracks>(d =>
                {
                    // Column 6 shows "?" while a track has no location.
                    Assert.Equal(new[] { "?", "?" }, Column(d.ListView1, 6));
                    d.btn_autoFindTracks.PerformClick();
                    Assert.Equal(new[] { moved, "?" }, Column(d.ListView1, 6));
                    // A location set by hand shows in the list; reset takes it away again.
                    d.ListView1.Items[1].Selected = true;
                    // PickFile sets up the open-file dialog so that the next manual find returns
                    // wrong.
                    TestLibrary.PickFile(d.ofd_manuallyFindTrack, wrong);
                    d.ManuallyFindLocationToolStripMenuItem.PerformClick();
                    Assert.Equal(new[] { moved, wrong }, Column(d.ListView1, 6));
                    d.ListView1.Items[1].Selected = true;
                    d.ResetLocationToolStripMenuItem.PerformClick();
                    Assert.Equal(new[] { moved, "?" }, Column(d.ListView1, 6));
                    // Only Dead, still without a location, is queued and removed from the list;
                    // Gone was found.
                    d.btn_DeleteNoLocationTracks.PerformClick();
                    Assert.Equal(new[] { "Gone" }, Column(d.ListView1, 0));
                    d.OK_Button.PerformClick();
                });
                window.btn_FixNoLocationTracks.PerformClick();

                // After OK only Gone is left, pointed at the moved file, and it keeps its play
                // count, rating and genre.
                XElement track = LibraryTracks(lib).Single();
                Assert.Equal(moved, (string)track.Attribute("location"));
                Assert.Equal(7, (int)track.Attribute("playedCount"));
                Assert.Equal(80, (int)track.Attribute("rating"));
                Assert.Equal("Rock", (string)track.Attribute("genre"));
                // The deleted track is counted off; the count does not drop for a re-pointed one.
                Assert.Equal("1", window.Label13.Text);
                window.Close();
            }
        }

        /// <summary>
        /// Auto-find leaves located tracks alone; only a no-location track with a located copy is a
        /// duplicate; a track queued twice is deleted and counted once; a picked file of another
        /// song leaves the track without a location.
        /// </summary>
        [Fact]
        public void NoLocationOkTouchesOnlyTheTracksItShould()
        {
            using (var lib = new TestLibrary())
            {
                string held = lib.Song("music/held.wav", "Held", "Band", "First");
                // A second file with Held's tags, so auto-find has a candidate but must leave the
                // located Held alone.
                lib.Song("music/copy/held.wav", "Held", "Band", "First");
                string twin = lib.Song("music/twin.wav", "Twin", "Band", "First");
                string wrong = lib.Song("elsewhere/wrong.wav", "Wrong", "Band", "First");
                string gone = Path.Combine(lib.Folder, "gone.wav");
                // Held and the first Twin have files; the second Twin, both Pairs and Dead point
                // at the missing gone.wav, so 4 tracks lack a location.
                lib.Write(Track("Held", held) + Track("Twin", twin) + Track("Twin", gone) + Track("Pair", gone) + Track("Pair", gone) + Track("Dead", gone));
                MainWindow window = lib.Start();
                lib.Analyze(window);
                Assert.Equal("4", window.Label13.Text);

                TestLibrary.WhenShown<DLG_FixNoLocationTracks>(d =>
                {
                    d.btn_autoFindTracks.PerformClick();
                    d.btn_deleteTrackWithDuplicates.PerformClick();
                    // The second click finds nothing more; only the Twin without a file had a
                    // located copy.
                    d.btn_deleteTrackWithDuplicates.PerformClick();
                    Assert.Equal(new[] { "Pair", "Pair", "Dead" }, Column(d.ListView1, 0));
                    d.ListView1.Items[0].Selected = true;
                    d.DeleteTrackFromITunesToolStripMenuItem.PerformClick();
                    d.DeleteTrackFromITunesToolStripMenuItem.PerformClick();
                    d.ListView1.Items[0].Selected = false;
                    // The third row is Dead; the picked file is tagged as a different song.
                    d.ListView1.Items[2].Selected = true;
                    TestLibrary.PickFile(d.ofd_manuallyFindTrack, wrong);
                    d.ManuallyFindLocationToolStripMenuItem.PerformClick();
                    d.OK_Button.PerformClick();
                });
                window.btn_FixNoLocationTracks.PerformClick();

                // Twin and one Pair were deleted, 4 − 2, so the reopened dialog lists Pair and
                // Dead.
                Assert.Equal("2", window.Label13.Text);
                Assert.Equal(held, (string)LibraryTracks(lib).First(t => (string)t.Attribute("name") == "Held").Attribute("location"));
                TestLibrary.WhenShown<DLG_FixNoLocationTracks>(d =>
                {
                    Assert.Equal(new[] { "Pair", "Dead" }, Column(d.ListView1, 0));
                    d.Cancel_Button.PerformClick();
                });
                window.btn_FixNoLocationTracks.PerformClick();
                window.Close();
            }
        }

        [Fact]
        public void LostTracksImportsACheckedFileAndOkDeletesTheLikelyDuplicate()
        {
            using (var lib = new TestLibrary())
            {
                string held = lib.Song("music/held.wav", "Held", "Band", "First");
                string copy = lib.Song("music/copy/held.wav", "Held", "Band", "First");
                string lost = lib.Song("music/lost.wav", "Lost", "Band", "First");
                string other = lib.Song("music/other.wav", "Other", "Band", "First");
                // The library holds only Held, so copy, lost and other are the three lost files.
                lib.Write("<track id='1' name='Held' artist='Band' location='" + held + "'/>");
                MainWindow window = lib.Start();
                lib.Analyze(window);
                Assert.Equal("3", window.Label18.Text);

                TestLibrary.WhenShown<DLG_FixLostTracks>(d =>
                {
                    // Rows are sorted on the third column so the checks don't depend on list
                    // order; the rows come out as copy, lost and other, and only copy is marked as
                    // a likely duplicate (image 1).
                    ListViewItem[] items = d.ListView1.Items.Cast<ListViewItem>().OrderBy(i => i.SubItems[2].Text).ToArray();
                    Assert.Equal(new[] { 1, 0, 0 }, items.Select(i => i.ImageIndex));
                    items[1].Checked = true;
                    d.btn_ImportCheckTracks.PerformClick();
                    d.btn_deleteCheckedTracks.PerformClick();
                    d.btn_deleteDuplicateTracks.PerformClick();
                    // Lost was imported and the duplicate copy deleted, so only Other stays
                    // listed.
                    Assert.Equal(new[] { "Other" }, Column(d.ListView1, 0));
                    d.OK_Button.PerformClick();
                });
                window.btn_FixLostTracks.PerformClick();

                // The imported lost file is added after Held.
                Assert.Equal(new[] { held, lost }, LibraryTracks(lib).Select(t => (string)t.Attribute("location")));
                Assert.False(File.Exists(copy));
                Assert.True(File.Exists(other));
                // Lost's file stays on disk after the import, and Other's file is left alone.
                Assert.True(File.Exists(lost));
                // Only Other is still lost, so the counter drops from 3 to 1.
                Assert.Equal("1", window.Label18.Text);
                window.Close();
            }
        }
    }
}
