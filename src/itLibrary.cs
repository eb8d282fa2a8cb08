/*
 * Wraps the iTunes COM interface and defines the record types passed between the device reader and
 * the library. loadITLibTracks must run first: it creates the shared iTunes application object,
 * copies the library tracks into an array, fills the global playlist list and works out the music
 * root folder for copied files. importPodTrackToITunes adds a copied device track to the library,
 * writes its tags, and points the track's PCLocation and itTrackData at what iTunes reports.
 * copyPlaylistData then builds an iTunes playlist from those itTrackData references, and
 * ListViewComparer sorts list view rows by one column's text.
 */
using System;
using System.Drawing;
using System.IO;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
using metaIPod.My;
namespace metaIPod
{
    /// <summary>
    /// Record for one track read from a device database. The constructor sets its strings to empty
    /// rather than null, while PCLocation and itTrackData stay null until the track is copied and
    /// imported.
    /// </summary>
    public class PodTrack
    {
        public string MasterListIDNum;
        public string Name;
        public string Artist;
        public string Composor;
        public string Album;
        public string Genre;
        public string Time;
        public string FileSource;
        public string Filetype;
        public int TrackNumberInAlbum;
        public int TotalTracksInAlbum;
        public uint Year;
        public int bitrate;
        public int sampleRate;
        public byte Stars;
        public int playCount;
        public int TrackIDNum;
        public int Size;
        public int byteSize;
        public long timeInMillis;
        public long timeInSeconds;

        public int itunesTrackID;

        public DateTime dateAdded;

        public ulong songID;

        public bool isMusic;
        public bool isVideo;

        public bool isProtected;
        public bool isPurchased;

        public bool isChecked;
        public bool isTransfered;

        public bool isAlreadyOnPC;

        public string PCLocation;

        public iTunesLib.IITFileOrCDTrack itTrackData;

        public PodTrack()
        {
            Name = "";
            Artist = "";
            Composor = "";
            Album = "";
            Genre = "";
            Time = "";
            FileSource = "";
            Filetype = "";

            TrackNumberInAlbum = 0;
            TotalTracksInAlbum = 0;
            Year = 0U;
            bitrate = 0;
            sampleRate = 0;
            Stars = 0;
            playCount = 0;
            TrackIDNum = 0;
            Size = 0;
            byteSize = 0;
            timeInMillis = 0L;
            timeInSeconds = 0L;

            itunesTrackID = 0;

            isMusic = false;
            isVideo = false;

            isProtected = false;
            isPurchased = false;

            isChecked = false;
            isTransfered = false;

            isAlreadyOnPC = false;
        }
    }

    public class ListViewComparer : System.Collections.IComparer
    {
        private int col;
        private System.Windows.Forms.SortOrder order;

        public ListViewComparer(int column_number, System.Windows.Forms.SortOrder sort_order)
        {
            col = column_number;
            order = sort_order;
        }

        /// <summary>
        /// Compares the chosen column's text with string.Compare. A row with too few subitems
        /// counts as an empty string, so it sorts first in ascending order. Any order other than
        /// Ascending, None included, swaps the arguments and sorts descending.
        /// </summary>
        public int Compare(object x, object y)
        {
            ListViewItem lvi_x = (ListViewItem)x;
            ListViewItem lvi_y = (ListViewItem)y;

            string str_x;
            if (lvi_x.SubItems.Count <= col)
            {
                str_x = "";
            }
            else
            {
                str_x = lvi_x.SubItems[col].Text;
            }

            string str_y;
            if (lvi_y.SubItems.Count <= col)
            {
                str_y = "";
            }
            else
            {
                str_y = lvi_y.SubItems[col].Text;
            }

            if (order == SortOrder.Ascending)
            {
                return string.Compare(str_x, str_y);
            }
            else
            {
                return string.Compare(str_y, str_x);
            }
        }
    }

    public class folderTrack
    {
        public string name;
        public string artist;
        public string album;
        public string location;
        public folderTrack()
        {
        }
    }

    public class ITunesLibInterface
    {
        /// <summary>
        /// This field is static, so every instance and every static import method shares one iTunes
        /// application object. It stays null until loadITLibTracks creates it.
        /// </summary>
        public static iTunesLib.iTunesApp itApp;
        public bool b_iTunesIsLoaded;
        public iTunesLib.IITTrack[] itTracks;
        public iTunesLib.IITTrack[] loadITLibTracks()
        {
            SplashScreen1.updateStatusText("Launching iTunes Interface...");

            bool isITloaded = false;

            // Retries until the COM object is created and shows the close-dialogs window after
            // each failure. There is no attempt limit, so loading waits for as long as creation
            // keeps failing.
            while (!isITloaded)
            {
                try
                {
                    if (itApp == null)
                    {
                        itApp = new iTunesLib.iTunesAppClass();
                    }
                    isITloaded = true;
                }
                catch (System.Exception ex)
                {
                    My.MyProject.Forms.DLG_ErrCloseDLGsInItunes.ShowDialog();
                }
            }

            SplashScreen1.updateStatusText("Opening iTunes Tracks...");
            iTunesLib.IITTrackCollection itTrackCollection = itApp.LibraryPlaylist.Tracks;

            itTracks = new iTunesLib.IITTrack[itTrackCollection.Count];


            SplashScreen1.updateStatusText("Scanning iTunes Tracks...");

            // COM collections are 1-based while the array is 0-based, hence x - 1. A track that
            // throws on access leaves a null slot; the array keeps its full length.
            for (int x = 1; x <= itTrackCollection.Count; x++)
            {
                try
                {
                    itTracks[x - 1] = itTrackCollection[x];
                }
                catch (System.Exception ex)
                {
                }

            }

            SplashScreen1.updateStatusText("Scanning iTunes Playlists...");
            try
            {
                GlobalVars.globalITPlaylistCollection = itApp.LibrarySource.Playlists;

                itLibPlaylist[] newplaylists = new itLibPlaylist[itApp.LibrarySource.Playlists.Count];

                for (int x = 1; x <= newplaylists.Length; x++)
                {
                    try
                    {
                        // The entry is created before any COM call. If a later read throws, the
                        // slot holds an itLibPlaylist with a null name and zero count instead of
                        // null.
                        newplaylists[x - 1] = new itLibPlaylist();
                        newplaylists[x - 1].itPlaylist = itApp.LibrarySource.Playlists[x];
                        newplaylists[x - 1].playlistName = itApp.LibrarySource.Playlists[x].Name;
                        newplaylists[x - 1].trackCount = itApp.LibrarySource.Playlists[x].Tracks.Count;
                    }
                    catch (System.Exception ex)
                    {
                    }
                }

                GlobalVars.globalITLibraryPlaylists = newplaylists;
            }
            catch (System.Exception ex)
            {
            }

            SplashScreen1.updateStatusText("Loading iTunes Music Library Path...");
            try
            {
                // Keeps the library XML path up to and including its last backslash, then appends
                // the music folder name. For D:\Lib\iTunes Library.xml this gives D:\Lib\iTunes
                // Music\. If this throws, the previous value is kept.
                GlobalVars.musicFolderRootDir = itApp.LibraryXMLPath.Remove(itApp.LibraryXMLPath.LastIndexOf("\\") + 1) + @"iTunes Music\";
            }
            catch (System.Exception ex)
            { }

            b_iTunesIsLoaded = true;

            return itTracks;
        }

        /// <summary>
        /// Rebuilds itTracks with no error handling, so it needs itApp already created by
        /// loadITLibTracks. Any COM exception reaches the caller.
        /// </summary>
        public iTunesLib.IITTrack[] updateITTracks()
        {
            iTunesLib.IITTrackCollection itTrackCollection = itApp.LibraryPlaylist.Tracks;

            itTracks = new iTunesLib.IITTrack[itTrackCollection.Count];

            for (int x = 1; x <= itTrackCollection.Count; x++)
            {
                itTracks[x - 1] = itTrackCollection[x];
            }

            return itTracks;
        }

        /// <summary>
        /// Finds the library track for a copied file. If the library count did not change after
        /// AddFile, the file counts as already present and is looked up by path in
        /// GlobalVars.iTunesLibraryTracks; otherwise the last track, at 1-based index Count, is
        /// taken. If neither gives a track, the library is searched for name plus artist and the
        /// first hit is used. No hit returns null.
        /// </summary>
        private static iTunesLib.IITTrack addPodTrackToITLibrary(ref PodTrack thisPodTrack)
        {
            int initialTrackCount = itApp.LibraryPlaylist.Tracks.Count;

            itApp.LibraryPlaylist.AddFile(thisPodTrack.PCLocation);

            iTunesLib.IITTrack importatedTrack = null;

            if (initialTrackCount == itApp.LibraryPlaylist.Tracks.Count)
            {
                for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++)
                {
                    if (GlobalVars.iTunesLibraryTracks[x].itTrackLocation == thisPodTrack.PCLocation)
                    {
                        importatedTrack = GlobalVars.iTunesLibraryTracks[x].itTrackData;
                        break;
                    }
                }
            }
            else
            {
                importatedTrack = itApp.LibraryPlaylist.Tracks[itApp.LibraryPlaylist.Tracks.Count];
            }

            if (importatedTrack == null)
            {
                iTunesLib.IITTrackCollection searchResults = itApp.LibraryPlaylist.Search(thisPodTrack.Name + " " + thisPodTrack.Artist, iTunesLib.ITPlaylistSearchField.ITPlaylistSearchFieldAll);

                if (searchResults == null)
                {
                    return null;
                }

                if (searchResults.Count == 0)
                {
                    return null;
                }

                importatedTrack = searchResults[1];
            }

            return importatedTrack;
        }

        /// <summary>
        /// Each property is written in its own try block, so one rejected value does not stop the
        /// others from being written.
        /// </summary>
        private static void updateITTrackData(ref iTunesLib.IITTrack thisITTrack, ref PodTrack thisPodTrack)
        {
            try
            {
                thisITTrack.Artist = thisPodTrack.Artist;
            }
            catch (System.Exception ex)
            { }

            try
            {
                thisITTrack.Album = thisPodTrack.Album;
            }
            catch (System.Exception ex)
            { }

            try
            {
                // A zero star count leaves the iTunes rating as it is. Otherwise each star is
                // worth 20, so 3 stars becomes 60 and 5 becomes 100.
                if (thisPodTrack.Stars != 0)
                {
                    thisITTrack.Rating = thisPodTrack.Stars * 20;
                }
            }
            catch (System.Exception ex)
            { }

            try
            {
                thisITTrack.TrackNumber = thisPodTrack.TrackNumberInAlbum;
                thisITTrack.TrackCount = thisPodTrack.TotalTracksInAlbum;
            }
            catch (System.Exception ex)
            { }

            try
            {
                thisITTrack.PlayedCount = thisPodTrack.playCount;
            }
            catch (System.Exception ex)
            { }


            try
            {
                thisITTrack.Name = thisPodTrack.Name;
            }
            catch (System.Exception ex)
            { }
        }

        /// <summary>
        /// Returns false when no library track could be found. On success, PCLocation is replaced
        /// by the location iTunes reports and itTrackData points at the library track;
        /// transferTrack and copyPlaylistData both use these.
        /// </summary>
        public static bool importPodTrackToITunes(ref PodTrack thisPodTrack)
        {
            iTunesLib.IITTrack itTrack = addPodTrackToITLibrary(ref thisPodTrack);

            if (itTrack == null)
            {
                return false;
            }

            updateITTrackData(ref itTrack, ref thisPodTrack);

            // Location is read by late binding on the IITTrack reference. The next line then casts
            // the same track to IITFileOrCDTrack.
            thisPodTrack.PCLocation = Conversions.ToString(NewLateBinding.LateGet(itTrack, null, "Location", new object[0], null, null, null));

            thisPodTrack.itTrackData = (iTunesLib.IITFileOrCDTrack)itTrack;

            return true;
        }

        /// <summary>
        /// Creates a new playlist named playlistName and adds each track's itTrackData in array
        /// order. A track whose add throws is skipped and the loop goes on.
        /// </summary>
        public static void copyPlaylistData(ref PodTrack[] thesePodTracks, string playlistName)
        {
            iTunesLib.IITPlaylist newPlaylist = itApp.CreatePlaylist(playlistName);

            for (int x = 0; x <= thesePodTracks.Length - 1; x++)
            {
                try
                {
                    {
                        var withBlock = newPlaylist;
                        object[] Args = {
                            thesePodTracks[x].itTrackData
                        };
                        var argsData = Args;
                        bool[] argsRef = new bool[] {
                            true
                        };
                        // AddTrack is called late-bound with its argument marked by-reference. If
                        // the call wrote the argument back, the returned value replaces
                        // itTrackData.
                        NewLateBinding.LateCall(withBlock, null, "AddTrack", Args, null, null, argsRef, true);
                        if (argsRef[0])
                        {
                            thesePodTracks[x].itTrackData = (iTunesLib.IITFileOrCDTrack)Conversions.ChangeType(argsData[0], typeof(iTunesLib.IITFileOrCDTrack));
                        }
                    }
                }
                catch (System.Exception ex)
                { }
            }
        }
    }
}
