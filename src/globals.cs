/*
 * Holds the program's shared state as static fields: the loaded iTunes tracks and playlists,
 * device and folder lists, output folders and the file-name template used when copying tracks off
 * a device. itLibTrack is a plain record that pairs a track's file tags with its iTunes fields,
 * play counts and the matching device track. Other classes read and write these statics directly,
 * so a value set by one loader is seen by every later caller.
 */
using System.Collections;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using metaIPod.My;
namespace metaIPod
{
    public class itLibTrack
    {
        public bool b_fileExists;
        public bool b_metaTagsMismatched;
        public bool b_metaTagsOptimal;
        public bool b_hasDuplicate;
        public bool b_hasAlbumArt;
        public bool b_hasLocation;

        public string metaTitle;
        public string metaArtist;
        public string metaAlbum;
        public string metaGenre;

        public string itTitle;
        public string itArtist;
        public string itAlbum;
        public string itGenre;

        public int itPlayCount;
        public int itSkipCount;
        public int itRating;

        public PodTrack podTrack;

        public string itTrackLocation;

        public iTunesLib.IITFileOrCDTrack itTrackData;

        public string tempArtworkLocation;
        public string noLocationDLGlocation;

        public int autoRatingAssignment;
        
        /// <summary>
        /// Only the flags, metaTitle, itTrackLocation and autoRatingAssignment get explicit values.
        /// Both tag-state flags start true, autoRatingAssignment starts at -1, and every other
        /// field keeps its null or zero default.
        /// </summary>
        public itLibTrack()
        {
            this.b_fileExists = false;
            this.b_metaTagsMismatched = true;
            this.b_metaTagsOptimal = true;
            this.b_hasDuplicate = false;
            this.b_hasAlbumArt = false;
            this.b_hasLocation = false;
            this.metaTitle = "";
            this.itTrackLocation = "";
            this.autoRatingAssignment = -1;
        }

    }
    
    public class GlobalVars
    {
        
        public static string tempFileFolderLocation = My.MyProject.Computer.FileSystem.SpecialDirectories.MyMusic + @"\metaIPod\Temp\";

        public static itLibTrack[] iTunesLibraryTracks;
        
        public static ArrayList trackDataSources = new ArrayList();
        public static ArrayList iPodList = new ArrayList();
        public static ArrayList folderList = new ArrayList();
        
        public static bool cancelFolderScan = false;

        public static iTunesLib.IITPlaylistCollection globalITPlaylistCollection;
        public static itLibPlaylist[] globalITLibraryPlaylists;
        
        public static string[] myMusicTrackList;
        public static ArrayList itTracksWithoutLocation = new ArrayList();
        public static ArrayList globalFolderTracks = new ArrayList();
        
        public static string targetArtworkDirectory = My.MyProject.Computer.FileSystem.SpecialDirectories.MyMusic + @"\iTunes\iTunes Artwork\meta-iPod\";
        
        /// <summary>
        /// TrackTransfer.getTrackDestinationPath reads this template. The placeholders are %a
        /// artist, %b album, %n track number, %t title and %g genre. Backslashes here become folder
        /// levels under musicFolderRootDir.
        /// </summary>
        public static string transferFileNameStyle = @"%a\%b\%n %t";
        
        // options
        
        public static bool diskModeHijackingEnabled = false;
        public static bool scanForLostTracksEnabled = true;
        public static string rootFromJailbreak = "/var/mobile/Media";
        
        
        private static ITunesLibInterface _itunesLibInterface;
        
        public static ITunesLibInterface itunesLibInterface {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return _itunesLibInterface;
            }
            // A synchronized static setter locks on the type, so concurrent assignments run one at
            // a time; the getter takes no lock.
            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set {
                _itunesLibInterface = value;
            }
        }

        /// <summary>
        /// loadITLibTracks sets this value. While it is still empty,
        /// TrackTransfer.isInsideMusicFolder uses the current directory in its place.
        /// </summary>
        public static string musicFolderRootDir;
    }

}
