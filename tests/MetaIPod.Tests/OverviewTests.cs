/*
 * Checks the main window's overview after analysis, its folder sources and its track inspector,
 * along with the loader rules behind the counts. OverviewTests drive the window through
 * TestLibrary. AnalysisRuleTests call ITunesTrackLoader directly after filling
 * GlobalVars.iTunesLibraryTracks the way the window does, so each rule is checked against its own
 * small library. The six-track library is built so that most overview counts come to one, and a
 * miscount in any rule shows as a wrong label.
 */
using System.Collections;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace metaIPod.Tests
{
    public class OverviewTests
    {
        // A library of six tracks: a good one, one whose file is gone, one whose tags differ from
        // its iTunes name, two copies of one song and one without a rating; the music folder also
        // holds a file that iTunes lacks.
        static MainWindow StartOnSixTracks(TestLibrary lib)
        {
            // The files are tagged with two albums, but Track writes album First for every library
            // entry, so the library side sees one album.
            string good = lib.Song("music/Band/First/good.wav", "Good", "Band", "First");
            string gone = lib.Song("music/Band/First/gone.wav", "Gone", "Band", "First");
            string renamed = lib.Song("music/Band/First/renamed.wav", "Old Name", "Band", "First");
            string copy1 = lib.Song("music/Band/Second/copy1.wav", "Twice", "Band", "Second");
            string copy2 = lib.Song("music/Band/Second/copy2.wav", "Twice", "Band", "Second");
            string unrated = lib.Song("music/Band/Second/unrated.wav", "Unrated", "Band", "Second");
            // This file has no library entry, which makes it the one lost track the folder scan
            // should report.
            lib.Song("music/Other/Album/lost.wav", "Lost", "Other", "Album");
            // The file is made and tagged, then deleted, so its library entry points at nothing.
            File.Delete(gone);
            // Track 3's library name differs from its tag title, Old Name. Tracks 4 and 5 share
            // one title and one set of tags, and track 6 alone has rating 0.
            lib.Write(Track(1, "Good", good, 60) + Track(2, "Gone", gone, 60) + Track(3, "New Name", renamed, 60) +
                      Track(4, "Twice", copy1, 60) + Track(5, "Twice", copy2, 60) + Track(6, "Unrated", unrated, 0));
            return lib.Start();
        }

        static string Track(int id, string name, string location, int rating)
        {
            return "<track id='" + id + "' name='" + name + "' artist='Band' album='First' rating='" + rating +
                   "' location='" + location + "'/>";
        }

        [Fact]
        public void StartAnalyzingShowsTheCountsAndScansTheFolders()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = StartOnSixTracks(lib);
                // An empty folder after the music folder takes nothing away.
                GlobalVars.folderList.Add(new FolderData { name = "empty", path = Directory.CreateDirectory(Path.Combine(lib.Folder, "empty")).FullName });
                lib.Analyze(window);

                Assert.Equal("1", window.Label13.Text);  // no location
                Assert.Equal("1", window.Label15.Text);  // mismatched
                Assert.Equal("1", window.Label3.Text);   // unrated
                // The two copies count once, since each copy after the first adds one.
                Assert.Equal("1", window.Label17.Text);  // duplicates
                // None of the six entries has an artwork attribute, so every track counts,
                // including the one whose file is missing.
                Assert.Equal("6", window.Label22.Text);  // no album art
                Assert.Equal("N/A", window.Label25.Text);
                Assert.Equal("1", window.Label18.Text);  // lost tracks
                // The lost file is known by its tag title, Lost, taken from the folder scan's
                // results.
                Assert.Equal("Lost", ((folderTrack)GlobalVars.globalFolderTracks[0]).name);
                Assert.True(window.btn_FixLostTracks.Enabled);
                // No iPod was set up, so the button for tracks only on an iPod stays disabled.
                Assert.False(window.btn_FixOnlyOnIPodTracks.Enabled);
                window.Close();
            }
        }
    
        static string[] Sources(MainWindow window)
        {
            return window.lv_connectedIPods.Items.Cast<ListViewItem>().Select(i => i.Text).ToArray();
        }

        [Fact]
        public void CancelStopsTheFolderScanAfterTheFolderInProgress()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = StartOnSixTracks(lib);
                string second = Path.Combine(lib.Folder, "second");
                lib.Song("second/Band/Album/other.wav", "Other", "Band", "Album");
                FolderData secondFolder = new FolderData();
                secondFolder.name = "second";
                secondFolder.path = second;
                GlobalVars.folderList.Add(secondFolder);
                // Cancel is clicked as soon as the scan of the first folder reports progress.
                var loader = (ITunesTrackLoader)typeof(MainWindow).GetField("m_itTrackLoader", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(window);
                loader.updateStatusBar += () =>
                {
                    // The guard clicks only once: while the button is showing and before a cancel
                    // is already pending. Invoke runs the click on the window's thread.
                    if (window.btn_CancelFolderScan.Visible && !GlobalVars.cancelFolderScan)
                        window.Invoke(new MethodInvoker(window.btn_CancelFolderScan.PerformClick));
                };

                lib.Analyze(window);

                // The first folder was scanned to the end and has a track path list, while the
                // scan of the second never began.
                Assert.NotNull(((FolderData)GlobalVars.folderList[0]).trackPaths);
                Assert.Null(secondFolder.trackPaths);
                // With the scan cancelled, no lost-track count is shown.
                Assert.Equal("", window.Label18.Text);
                window.Close();
            }
        }

        [Fact]
        public void AddFolderAddsASourceNamedAfterItAndRemoveFolderSourceTakesItAway()
        {
            using (var lib = new TestLibrary())
            {
                // An empty library is enough, because only the sources list is tested.
                lib.Write("");
                MainWindow window = lib.Start();
                window.fbd_AddFolder.SelectedPath = Directory.CreateDirectory(Path.Combine(lib.Folder, "Extra")).FullName;
                // The handler sets DialogResult OK on the folder dialog when it shows, closing it
                // as if accepted, so the SelectedPath set above is taken.
                TestLibrary.WhenShown<Form>(f => f.DialogResult = DialogResult.OK);
                window.btn_AddFolder.PerformClick();

                // The new source is named after the folder's last part, Extra. It is added after
                // the two built-in sources and also to the inspector's source list.
                Assert.Equal(new[] { "iTunes Music Library", "My Music Folder", "Extra" }, Sources(window));
                Assert.Equal("Extra", window.ComboBox2.GetItemText(window.ComboBox2.Items[2]));

                window.lv_connectedIPods.Items[0].Selected = true;
                // Removing the iTunes library row does nothing, so three sources remain.
                window.RemoveFolderSourceToolStripMenuItem.PerformClick();
                Assert.Equal(3, Sources(window).Length);

                window.lv_connectedIPods.Items[2].Selected = true;
                window.RemoveFolderSourceToolStripMenuItem.PerformClick();
                Assert.Equal(new[] { "iTunes Music Library", "My Music Folder" }, Sources(window));
                // Only the My Music Folder entry is left in the folder list.
                Assert.Single(GlobalVars.folderList);
                window.Close();
            }
        }

        [Fact]
        public void TheTrackInspectorListsTheTracksOfTheSourcePicked()
        {
            using (var lib = new TestLibrary())
            {
                MainWindow window = StartOnSixTracks(lib);
                lib.Analyze(window);

                // Index 1 is My Music Folder, whose rows show file tag titles, sorted so the check
                // does not depend on scan order. Gone is absent because its file was deleted, Lost
                // appears, and track 3 shows its tag title, Old Name.
                window.ComboBox2.SelectedIndex = 1;
                Assert.Equal(new[] { "Good", "Lost", "Old Name", "Twice", "Twice", "Unrated" },
                             window.ListView1.Items.Cast<ListViewItem>().Select(i => i.Text).OrderBy(t => t));
                window.ComboBox2.SelectedIndex = 0;
                // Index 0 is the iTunes library, listing library names in file order, including
                // Gone, whose file is missing.
                Assert.Equal(new[] { "Good", "Gone", "New Name", "Twice", "Twice", "Unrated" }, window.ListView1.Items.Cast<ListViewItem>().Select(i => i.Text));
                // The sixth row is the track written with rating 0, and its fourth column shows 0.
                Assert.Equal("0", window.ListView1.Items[5].SubItems[3].Text);
                window.Close();
            }
        }
        }

    /// <summary>The rules behind the analysis counts, through ITunesTrackLoader as MainWindow uses it.</summary>
    public class AnalysisRuleTests
    {
        /// <summary>
        /// The interface loads its tracks before the loader reads metadata from them. The result
        /// goes into GlobalVars.iTunesLibraryTracks, where the tests then read each track's flags.
        /// </summary>
        static ITunesTrackLoader Load()
        {
            GlobalVars.itunesLibInterface = new ITunesLibInterface();
            GlobalVars.itunesLibInterface.loadITLibTracks();
            var loader = new ITunesTrackLoader();
            GlobalVars.iTunesLibraryTracks = loader.loadTrackMetaData();
            return loader;
        }

        [Fact]
        public void ATrackIsMismatchedWhenItsITunesNameOrArtistLacksTheFileTag()
        {
            using (var lib = new TestLibrary())
            {
                string a = lib.Song("a.wav", "Good", "Band", "X");
                // All entries but the last share one file tagged Good by Band. The first has both
                // tags inside longer names, the second lacks the title, the third lacks the
                // artist, and the fourth has no file.
                lib.Write("<track name='Good (Live)' artist='The Band' location='" + a + "'/><track name='Bad' artist='Band' location='" + a + "'/>" +
                          "<track name='Good' artist='Other' location='" + a + "'/><track name='Gone' location='/nowhere/a.wav'/>");
                ITunesTrackLoader loader = Load();

                // There are two mismatches: the track without a file is not counted, and names
                // that merely contain the tags still match.
                Assert.Equal(2, loader.getMismatchedTrackCount());
                Assert.Equal(new[] { false, true, true }, GlobalVars.iTunesLibraryTracks.Take(3).Select(t => t.b_metaTagsMismatched));
            }
        }

        [Fact]
        public void DuplicatesShareTitleArtistAlbumAndFileTypeAndThreeCopiesCountTwice()
        {
            using (var lib = new TestLibrary())
            {
                // The library entries carry only a name, so artist, album and type come from the
                // file tags; the fourth file differs only by its album.
                string[] copies = { lib.Song("1.wav", "Song", "Band", "X"), lib.Song("2.wav", "Song", "Band", "X"), lib.Song("3.wav", "Song", "Band", "X") };
                string otherAlbum = lib.Song("4.wav", "Song", "Band", "Y");
                lib.Write(string.Concat(copies.Concat(new[] { otherAlbum }).Select(l => "<track name='Song' location='" + l + "'/>")));
                ITunesTrackLoader loader = Load();

                // Three copies give a count of two, since each copy after the first counts, while
                // all three are flagged.
                Assert.Equal(2, loader.countDuplicates());
                Assert.Equal(new[] { true, true, true, false }, GlobalVars.iTunesLibraryTracks.Select(t => t.b_hasDuplicate));
            }
        }

        [Fact]
        public void TheFolderScanFindsMusicFilesInSubfoldersThatITunesLacks()
        {
            using (var lib = new TestLibrary())
            {
                // held is in the library, lost sits one level deeper and is not, and top sits
                // directly in the music folder.
                string held = lib.Song("music/A/held.wav", "Held", "Band", "X");
                string lost = lib.Song("music/A/B/lost.wav", "Lost", "Band", "X");
                lib.Song("music/top.wav", "Top", "Band", "X");
                File.WriteAllText(Path.Combine(lib.Folder, "music/A/notes.txt"), "");
                string ogg = Path.Combine(lib.Folder, "music/A/other.ogg");
                File.WriteAllText(ogg, "");
                File.WriteAllText(Path.Combine(lib.Folder, "known.ogg"), "");
                string booklet = Path.Combine(lib.Folder, "music/A/booklet.pdf");
                File.WriteAllText(booklet, "");
                // Known lies outside the scanned folder, and Booklet is a PDF that the library
                // holds.
                lib.Write("<track name='Held' location='" + held + "'/><track name='Known' location='" + Path.Combine(lib.Folder, "known.ogg") + "'/>" +
                          "<track name='Booklet' location='" + booklet + "'/>");
                ITunesTrackLoader loader = Load();

                ArrayList found = loader.loadFolderData(Path.Combine(lib.Folder, "music"));
                ArrayList iTunesPaths = loader.getITunesTrackPaths(ref GlobalVars.iTunesLibraryTracks);
                // The scan returns the WAV and OGG files in subfolders. It does not return
                // top.wav, which sits in the scanned folder itself, and it skips the text and PDF
                // files.
                Assert.Equal(new[] { lost, held, ogg }.OrderBy(p => p), found.Cast<string>().OrderBy(p => p));
                // Removing the paths iTunes holds takes held away, leaving lost and the OGG file.
                Assert.Equal(new[] { lost, ogg }.OrderBy(p => p), loader.removeDuplicateTracks(ref found, ref iTunesPaths).OrderBy(p => p));
            }
        }
    }
}
