/*
 * Checks how MainWindow compares a device with a test iTunes library, and how its connected-device
 * list follows a simulated phone as it is plugged in and removed. It also checks how PodFinder
 * rewrites one byte of the iPod's preference file. The devices are either built by hand as
 * PodObject graphs or written as phone folders through TestPhone.
 */
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace metaIPod.Tests
{
    public class DeviceTests
    {
        /// <summary>
        /// Artist and album are fixed, so tracks match library songs by name.
        /// </summary>
        static PodTrack Track(int id, string name, byte stars, int plays)
        {
            var track = new PodTrack();
            track.TrackIDNum = id;
            track.Name = name;
            track.Artist = "Band";
            track.Album = "First";
            track.Stars = stars;
            track.playCount = plays;
            return track;
        }

        static PodPlaylist Playlist(string title, byte isMaster)
        {
            var playlist = new PodPlaylist();
            playlist.title = title;
            playlist.isMasterList = isMaster;
            // Every playlist holds only track 1.
            playlist.trackIDs = new uint[] { 1 };
            return playlist;
        }

        /// <summary>
        /// A device as the parser leaves it. It is a phone, so that PodFinder's drive checks leave
        /// it alone.
        /// </summary>
        public static PodObject IPod()
        {
            var pod = new PodObject();
            pod.isIPhone = true;
            pod.title = "My iPod";
            // Played has more plays than in iTunes, Rated a higher rating, Only Here is missing
            // from iTunes, and Same matches.
            pod.podDatabase.trackData = new[] { Track(1, "Played", 0, 5), Track(2, "Rated", 60, 0), Track(3, "Only Here", 40, 1), Track(4, "Same", 0, 0) };
            pod.podDatabase.playlistData = new[] { Playlist("My iPod", 1), Playlist("Road", 0), Playlist("Gym", 0) };
            return pod;
        }

        [Fact]
        public void AnalysisComparesTheDeviceWithITunesAndTheInspectorListsItsTracks()
        {
            using (var lib = new TestLibrary())
            {
                string played = lib.Song("music/A/played.wav", "Played", "Band", "First");
                string rated = lib.Song("music/A/rated.wav", "Rated", "Band", "First");
                string same = lib.Song("music/A/same.wav", "Same", "Band", "First");
                // Only Here has no library entry, and Road exists in iTunes, so only the master
                // list and Gym are missing from it.
                lib.Write("<track id='1' name='Played' playedCount='2' rating='20' location='" + played + "'/>" +
                          "<track id='2' name='Rated' location='" + rated + "'/><track id='3' name='Same' location='" + same + "'/>" +
                          "<playlist name='Road' tracks='1'/>");
                // The device is added to the global list before Start, so the window already has
                // it when it loads.
                GlobalVars.iPodList.Add(IPod());
                MainWindow window = lib.Start();
                lib.Analyze(window);

                Assert.Equal("1", window.Label25.Text);  // tracks only on iPod
                Assert.Equal("2", window.Label23.Text);  // better metadata on iPod
                Assert.Equal("2", window.Label2.Text);   // playlists only on iPod
                Assert.True(window.btn_FixOnlyOnIPodTracks.Enabled && window.btn_FixBetterMetaTags.Enabled && window.btn_FixPlaylistsOnlyOnIPod.Enabled);

                // The first two rows are there with no device attached, so the device is the third
                // row.
                Assert.Equal("My iPod", window.lv_connectedIPods.Items[2].Text);
                // Index 2 picks this device for the inspector list below.
                window.ComboBox2.SelectedIndex = 2;
                Assert.Equal(new[] { "Played", "Rated", "Only Here", "Same" }, window.ListView1.Items.Cast<ListViewItem>().Select(i => i.Text));
                // Rated's stars of 60 show as "3" in the fourth column.
                Assert.Equal("3", window.ListView1.Items[1].SubItems[3].Text);
                window.Close();
            }
        }
    
        [Fact]
        public void APhoneIsListedWhileConnectedAndRemovedWhenDisconnected()
        {
            using (var lib = new TestLibrary())
            using (var phone = new VbTests.TestPhone())
            {
                lib.Write("");
                phone.WriteITunesDB(new VbTests.PodDBWriter.Track[0], new[] { new VbTests.PodDBWriter.Playlist("Dev's iPhone", true) });
                // Plug, unlike Connect, runs before MainWindow starts, so the window has to find
                // the phone on its own.
                phone.Plug();
                MainWindow window = lib.Start();

                TestLibrary.WaitFor(() => window.lv_connectedIPods.Items.Count == 3);
                Assert.Equal("Dev's iPhone", window.lv_connectedIPods.Items[2].Text);
                Assert.Equal(2, window.lv_connectedIPods.Items[2].ImageIndex);
                // Deleting the phone's folder stands for unplugging it; the row goes and
                // GlobalVars.iPodList is emptied.
                Directory.Delete(phone.Root, true);
                TestLibrary.WaitFor(() => window.lv_connectedIPods.Items.Count == 2);
                Assert.Empty(GlobalVars.iPodList);
                window.Close();
            }
        }

        [Fact]
        public void DiskModeHijackingSetsByte31OfTheIPodsPrefsAndKeepsTheOtherBytes()
        {
            // 64 distinct bytes, 100 through 163, so any changed byte beyond index 31 would show
            // up; byte 31 starts at 0.
            byte[] prefs = Enumerable.Range(100, 64).Select(b => (byte)b).ToArray();
            prefs[31] = 0;
            try
            {
                // Rooted paths land on the current drive, which DriveInfo("/") names, and the
                // finally block removes the folder even if the assert fails.
                Directory.CreateDirectory("/iPod_Control/iTunes");
                File.WriteAllBytes("/iPod_Control/iTunes/iTunesPrefs", prefs);
                var pod = new PodObject();
                pod.driveInfo = new DriveInfo("/");

                new PodFinder().setDiskUse_Enabled(ref pod);

                // The expected file differs from what was written only in byte 31, which is now 1.
                prefs[31] = 1;
                Assert.Equal(prefs, File.ReadAllBytes("/iPod_Control/iTunes/iTunesPrefs"));
            }
            finally
            {
                Directory.Delete("/iPod_Control", true);
            }
        }
    }
}
