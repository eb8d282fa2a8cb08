/*
 * Runs the device-fix dialogs end to end against a temporary iTunes library and a simulated phone.
 * Each test writes the library XML, starts MainWindow, plugs in a phone built by Phone and runs
 * the analysis. It then registers a WhenShown callback that works the dialog, and only after that
 * clicks the MainWindow button that opens it. Once the dialog is closed, the test checks the
 * iTunes tracks or playlists and the window's counters. The phone is disposed by its using block
 * before the library is.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using iTunesLib;
using Xunit;
using PodDB = metaIPod.VbTests.PodDBWriter;

namespace metaIPod.Tests
{
    public class DeviceFixTests
    {
        /// <summary>
        /// Location is colon-separated and named by the id, so id 2 gives
        /// ":iTunes_Control:Music:F00:2.wav". The rating is on the 0–100 scale the tests compare
        /// with iTunes, and number becomes the track number.
        /// </summary>
        static PodDB.Track Track(int id, string name, byte rating, int plays, int number = 0)
        {
            return new PodDB.Track { Id = id, Name = name, Artist = "Band", Album = "First", Rating = rating, PlayCount = plays,
                                     TrackNumber = number, Location = ":iTunes_Control:Music:F00:" + id + ".wav" };
        }

        /// <summary>
        /// Plugs in a phone (started after MainWindow has loaded, so only the phone's own watcher sees
        /// it) holding the tracks, a master playlist of them and the given playlists; each track's
        /// music file is a WAV file on the phone tagged like the track.
        /// </summary>
        static VbTests.TestPhone Phone(TestLibrary lib, PodDB.Track[] tracks, params PodDB.Playlist[] playlists)
        {
            var phone = new VbTests.TestPhone();
            // The master playlist (flag true) lists every track id in order, and any extra
            // playlists are written after it.
            phone.WriteITunesDB(tracks, new[] { new PodDB.Playlist("Dev's iPhone", true, tracks.Select(t => t.Id).ToArray()) }.Concat(playlists));
            // The database is written before Connect, so the phone is already complete when its
            // watcher finds it.
            phone.Connect();
            foreach (PodDB.Track t in tracks)
                lib.Song(phone.Root + t.Location.Replace(':', '/'), t.Name, t.Artist, t.Album);
            return phone;
        }

        /// <summary>
        /// Searches every nested child control, and Single throws when no control, or more than
        /// one, has the name, so a renamed control fails the test at once.
        /// </summary>
        static Control Find(Form form, string name)
        {
            return form.Controls.Find(name, true).Single();
        }

        [Fact]
        public void ImportingCheckedDeviceTracksCopiesTheirFilesUnderTheMusicFolderAndAddsThemWithTheDeviceData()
        {
            using (var lib = new TestLibrary())
            {
                // Known is in iTunes as well, so it doesn't count as only on the device, and the
                // count below is 3: One, Two and Gone.
                lib.Write("<track name='Known' location='" + lib.Song("known.wav", "Known", "Band", "First") + "'/>");
                MainWindow window = lib.Start();
                using (VbTests.TestPhone phone = Phone(lib, new[] { Track(1, "Known", 0, 0), Track(2, "One", 80, 5, 3), Track(3, "Two", 40, 2, 12), Track(4, "Gone", 0, 0) }))
                {
                    File.Delete(phone.Root + "/iTunes_Control/Music/F00/4.wav"); // so Gone's transfer fails
                    lib.Analyze(window);
                    Assert.Equal("3", window.Label25.Text);

                    // The callback is registered before the button click further down, because
                    // that click is what shows the dialog.
                    TestLibrary.WhenShown<DLG_FixOnlyOnIPodTracks>(d =>
                    {
                        Assert.Equal(new[] { "One", "Two", "Gone" }, d.ListView1.Items.Cast<ListViewItem>().Select(r => r.Text)); // Known is hidden
                        foreach (ListViewItem row in d.ListView1.Items)
                            row.Checked = true;
                        d.btn_importCheckedTracks.PerformClick();
                        Form progress = Application.OpenForms.OfType<DLG_NowTransferring>().Single();
                        // WaitFor keeps polling until the progress label reaches its final text,
                        // since the transfer goes on while the dialog stays open.
                        TestLibrary.WaitFor(() => Find(progress, "Label1").Text == "Transfer Complete!");
                        Assert.Equal(new[] { 2, 2, 3 }, d.ListView1.Items.Cast<ListViewItem>().Select(r => r.ImageIndex)); // transferred, failed
                        ((Button)Find(progress, "OK_Button")).PerformClick();
                        d.OK_Button.PerformClick();
                    });
                    window.btn_FixOnlyOnIPodTracks.PerformClick();

                    // Known was the library's first track, so Skip(1) leaves only the tracks the
                    // import added.
                    IITFileOrCDTrack[] added = TestLibrary.Tracks().Skip(1).ToArray();
                    // The device's rating, play count and track number are carried over: One gets
                    // 80, 5 and 3, and Two gets 40, 2 and 12.
                    Assert.Equal(new[] { "One Band First 80 5 3", "Two Band First 40 2 12" },
                                 added.Select(t => string.Join(" ", t.Name, t.Artist, t.Album, t.Rating, t.PlayedCount, t.TrackNumber)));
                    string album = Path.Combine(lib.Folder, "iTunes Music", "Band", "First");
                    // Copies are placed under iTunes Music/Artist/Album as a two-digit track
                    // number, a space and the name, so track 3 gives "03 One.wav" and track 12
                    // gives "12 Two.wav".
                    Assert.Equal(new[] { Path.Combine(album, "03 One.wav"), Path.Combine(album, "12 Two.wav") }, added.Select(t => t.Location));
                    window.Close();
                }
            }
        }

        [Fact]
        public void CancellingTheTransferStopsAfterTheCurrentTrack()
        {
            using (var lib = new TestLibrary())
            {
                // With an empty library every device track is only on the device, so both rows are
                // listed.
                lib.Write("");
                MainWindow window = lib.Start();
                using (Phone(lib, new[] { Track(1, "One", 0, 0), Track(2, "Two", 0, 0) }))
                {
                    lib.Analyze(window);
                    TestLibrary.WhenShown<DLG_FixOnlyOnIPodTracks>(d =>
                    {
                        foreach (ListViewItem row in d.ListView1.Items)
                            row.Checked = true;
                        d.btn_importCheckedTracks.PerformClick();
                        Form progress = Application.OpenForms.OfType<DLG_NowTransferring>().Single();
                        Control status = Find(progress, "Label1");
                        // Cancel is pressed as soon as the label first reads "Now Transferring: ",
                        // so One, which is already under way, finishes and Two never starts.
                        status.TextChanged += delegate
                        {
                            if (status.Text.StartsWith("Now Transferring: ") && progress.Visible)
                                ((Button)Find(progress, "Cancel_Button")).PerformClick();
                        };
                        TestLibrary.WaitFor(() => status.Text == "Transfer Complete!");
                        // One shows image 2 (transferred), while Two keeps image 0 because it was
                        // never tried.
                        Assert.Equal(new[] { 2, 0 }, d.ListView1.Items.Cast<ListViewItem>().Select(r => r.ImageIndex));
                        d.OK_Button.PerformClick();
                    });
                    window.btn_FixOnlyOnIPodTracks.PerformClick();

                    // Only the track that was in flight when Cancel was pressed reached iTunes.
                    Assert.Equal(new[] { "One" }, TestLibrary.Tracks().Select(t => t.Name));
                    window.Close();
                }
            }
        }

        [Fact]
        public void ActivatingADeviceTrackShowsItsDetailsAndAPreviewCopyThatClosingDeletes()
        {
            using (var lib = new TestLibrary())
            {
                lib.Write("");
                MainWindow window = lib.Start();
                using (Phone(lib, new[] { Track(1, "One", 80, 5) }))
                {
                    lib.Analyze(window);
                    TestLibrary.WhenShown<DLG_FixOnlyOnIPodTracks>(d =>
                    {
                        d.ListView1.Items[0].Selected = true;
                        // Raise calls the protected OnItemActivate by name, as a double click
                        // would, and this opens the details form.
                        TestLibrary.Raise(d.ListView1, "OnItemActivate");
                        Form details = Application.OpenForms.OfType<DLG_ViewPodTrackDetails>().Single();
                        // The device rating of 80 shows as "4" and the play count as "5"; the WAV
                        // carries no artwork.
                        Assert.Equal(new[] { "One", "Band", "First", "4", "5", "No Artwork" },
                                     new[] { "Label5", "Label6", "Label7", "Label9", "Label11", "lbl_AlbumArt" }.Select(n => Find(details, n).Text));
                        // The preview is a copy of the device file in the temp folder, and the
                        // player control is pointed at it.
                        string preview = GlobalVars.tempFileFolderLocation + "preview.wav";
                        Assert.Equal(preview, ((AxQTOControlLib.AxQTControl)Find(details, "AxQTControl1")).URL);
                        Assert.True(File.Exists(preview));
                        details.Close();
                        // Closing the details form deletes the preview copy.
                        Assert.False(File.Exists(preview));
                        d.OK_Button.PerformClick();
                    });
                    window.btn_FixOnlyOnIPodTracks.PerformClick();
                    window.Close();
                }
            }
        }

        [Fact]
        public void CopyingADevicePlaylistCreatesItInITunesWithItsTracks()
        {
            using (var lib = new TestLibrary())
            {
                lib.Write("");
                MainWindow window = lib.Start();
                // Road holds ids 3 then 1, so its order is Three, One; Two is only in the master
                // playlist.
                using (Phone(lib, new[] { Track(1, "One", 0, 0), Track(2, "Two", 0, 0), Track(3, "Three", 0, 0) }, new PodDB.Playlist("Road", false, 3, 1)))
                {
                    lib.Analyze(window);
                    // With an empty library both the master playlist and Road count as only on the
                    // device.
                    Assert.Equal("2", window.Label2.Text);

                    TestLibrary.WhenShown<DLG_FixPlaylistsOnIPod>(d =>
                    {
                        Assert.Equal(new[] { "Dev's iPhone", "Road" }, d.ListView1.Items.Cast<ListViewItem>().Select(r => r.Text));
                        ListViewItem road = d.ListView1.Items[1];
                        road.Checked = true;
                        d.btn_CopyPlaylists.PerformClick();
                        d.btn_CopyPlaylists.PerformClick(); // a second click while it copies is ignored
                        TestLibrary.WaitFor(() => road.ImageIndex == 3); // copied
                        d.OK_Button.PerformClick();
                    });
                    window.btn_FixPlaylistsOnlyOnIPod.PerformClick();

                    var app = new iTunesAppClass();
                    // iTunes COM collections are 1-based, so the index range starts at 1;
                    // "Library" is the library's own playlist.
                    Assert.Equal(new[] { "Library", "Road" }, Enumerable.Range(1, app.LibrarySource.Playlists.Count).Select(i => app.LibrarySource.Playlists[i].Name));
                    IITTrackCollection roadTracks = app.LibrarySource.Playlists[2].Tracks;
                    // The copied playlist keeps the device order, Three then One.
                    Assert.Equal(new[] { "Three", "One" }, Enumerable.Range(1, roadTracks.Count).Select(i => roadTracks[i].Name));
                    // Only the playlist's tracks were copied (a location is null when its file is missing).
                    Assert.Equal(new[] { "Three", "One" }, TestLibrary.Tracks().Where(t => t.Location != null).Select(t => t.Name));
                    window.Close();
                }
            }
        }

        [Fact]
        public void UpdateAllCarriesTheDeviceRatingAndPlayCountIntoITunes()
        {
            using (var lib = new TestLibrary())
            {
                // In iTunes, Played has rating 20 and 2 plays, and Rated has neither.
                lib.Write("<track name='Played' rating='20' playedCount='2' location='" + lib.Song("played.wav", "Played", "Band", "First") + "'/>" +
                          "<track name='Rated' location='" + lib.Song("rated.wav", "Rated", "Band", "First") + "'/>");
                MainWindow window = lib.Start();
                // On the device, Played has the same rating but 5 plays, and Rated has rating 60,
                // so each track has one better field.
                using (Phone(lib, new[] { Track(1, "Played", 20, 5), Track(2, "Rated", 60, 0) }))
                {
                    lib.Analyze(window);
                    Assert.Equal("2", window.Label23.Text);

                    TestLibrary.WhenShown<DLG_BetterMetaTags>(d =>
                    {
                        // The third column names the better fields, each with a trailing ", ": the
                        // play count for Played and the rating for Rated.
                        Assert.Equal(new[] { "Played Count, ", "Rating, " }, d.ListView1.Items.Cast<ListViewItem>().Select(r => r.SubItems[2].Text));
                        d.btn_updateAll.PerformClick();
                        d.OK_Button.PerformClick();
                    });
                    window.btn_FixBetterMetaTags.PerformClick();

                    // Played takes the device's 5 plays and keeps 20, and Rated takes rating 60
                    // and keeps 0 plays.
                    Assert.Equal(new[] { "Played 20 5", "Rated 60 0" }, TestLibrary.Tracks().Select(t => string.Join(" ", t.Name, t.Rating, t.PlayedCount)));
                    // After the update no track has better device data, so the counter falls to 0.
                    Assert.Equal("0", window.Label23.Text);
                    window.Close();
                }
            }
        }
    }
}
