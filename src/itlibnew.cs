/*
 * Reads data from an iPod or iPhone and copies its tracks and playlists into the iTunes library.
 * PodObject describes one device and its parsed database. ArtworkMethods finds a track's artwork
 * by songID and turns the raw pixel block stored on the device into a Bitmap. A playlist copy runs
 * copyPlaylist, getPodTracksForPlaylist, transferTrack for each track not yet on the PC and
 * finally copyPlaylistData, with StatusUpdateEvent reporting progress along the way.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using iTunesLib;
using metaIPod.My;
using Microsoft.VisualBasic;

namespace metaIPod
{
    public class PodObject
    {

        public bool isIPhone;
        public bool isJailbreaked;

        public DriveInfo driveInfo;

        /// <summary>
        /// A new device starts with an empty database object and no jailbreak or hijack flag set;
        /// isIPhone keeps its false default.
        /// </summary>
        public PodObject()
        {
            isJailbreaked = false;
            podDatabase = new PodDatabaseObject();
            diskModeWasHijacked = false;
        }

        public PodDatabaseObject podDatabase;
        public PodImageAlbum[] podArtworkAlbums;
        public PodArtwork[] podArtwork;
        public PodTrack[] tracksNotInItunes;
        public bool diskModeWasHijacked;

        public string title;

        public string getTitle
        {
            get
            {
                return this.title;
            }
        }
    }

    public class PodDatabaseObject
    {
        public uint mhbdTotalSize;
        public uint totalMHSDs;
        public uint mhsd1TotalSize;
        public PodTrack[] trackData;

        public uint[] trackIDrefArray;
        
        public uint mhsd2TotalSize;
        public PodPlaylist[] playlistData;
    }

    public class ArtworkMethods
    {
        /// <summary>
        /// Turns the colons in dataString into path separators to name the artwork file, read
        /// either through the phone interface or straight from the drive. It reads imageSize bytes
        /// at iThumbOffset and copies them unconverted into a new bitmap.
        /// </summary>
        private static Object fetchArtworkFromPod(PodSubImageData thisArtworkInfo, ref PodObject thisPod)
        {
            System.Drawing.Imaging.BitmapData bits;

            // pixel format defaults to 16 bit RGB565
            System.Drawing.Imaging.PixelFormat pf = System.Drawing.Imaging.PixelFormat.Format16bppRgb565;

            byte[] bt;
            int size;
            double x;
            System.Drawing.Bitmap b;

            if (thisPod.isIPhone)
            {
                // read the image block out of the artwork file on the phone
                bt = (byte[])(IPhoneInterface.copyFromPhoneWithOffset("/iTunes_Control/Artwork/" + thisArtworkInfo.dataString.Replace(":", "/"), thisArtworkInfo.iThumbOffset, thisArtworkInfo.imageSize).Clone());

                // the iPhone stores artwork as ARGB1555
                pf = System.Drawing.Imaging.PixelFormat.Format16bppArgb1555;
            }
            else
            {
                // artwork file on the iPod drive
                string artworkFile = thisPod.driveInfo.RootDirectory.ToString() + "iPod_Control\\Artwork" + thisArtworkInfo.dataString.Replace(":", "\\");

                System.IO.BinaryReader br;

                br = new System.IO.BinaryReader(new System.IO.FileStream(artworkFile, System.IO.FileMode.Open, System.IO.FileAccess.Read));
                br.BaseStream.Seek(thisArtworkInfo.iThumbOffset, System.IO.SeekOrigin.Begin);

                bt = br.ReadBytes(thisArtworkInfo.imageSize);

                br.Close();
                br = null;
            }

            x = 1;


            // Width and height include the padding values, so the locked buffer covers the padded
            // image. The pixel format chosen above uses two bytes per pixel.
            b = new System.Drawing.Bitmap(thisArtworkInfo.imageWidth + thisArtworkInfo.horizontalPadding, thisArtworkInfo.imageHeight + thisArtworkInfo.verticalPadding, pf);
            bits = b.LockBits(new System.Drawing.Rectangle(0, 0, thisArtworkInfo.imageWidth + thisArtworkInfo.horizontalPadding, thisArtworkInfo.imageHeight + thisArtworkInfo.verticalPadding), System.Drawing.Imaging.ImageLockMode.ReadWrite, pf);

            size = (int)Math.Round(thisArtworkInfo.imageSize * x);

            // copy the raw pixel data into the bitmap
            Marshal.Copy(bt, 0, bits.Scan0, size);
            // Unlocking commits the copied bytes to the bitmap. The caller gets it back as an
            // object and casts it to Bitmap.
            b.UnlockBits(bits);

            return b;

        }

        /// <summary>
        /// Returns the sub-image with the largest imageSize. The comparison is strict, so on a tie
        /// the earlier entry wins, and an empty subDatas gives null.
        /// </summary>
        private static PodSubImageData pickBestArtworkSizeForPlayer(ref PodArtwork thisArtwork)
        {
            // picks the largest available image
            int x = 0;

            PodSubImageData thisBestArtworkInfo = null;

            for (x = 0; x <= thisArtwork.subDatas.Length - 1; x++)
            {
                if (thisBestArtworkInfo == null)
                {
                    thisBestArtworkInfo = thisArtwork.subDatas[x];
                }
                else if (thisBestArtworkInfo.imageSize < thisArtwork.subDatas[x].imageSize)
                {
                    thisBestArtworkInfo = thisArtwork.subDatas[x];
                }
            }

            return thisBestArtworkInfo;
        }

        /// <summary>
        /// Searches the device artwork list for an entry whose songID equals the track's songID and
        /// renders that entry's largest size. No match, or any exception while reading or decoding,
        /// returns null, so callers must treat null as having no artwork.
        /// </summary>
        public static Image getAlbumArtImage(ref PodTrack thisPodTrack, ref PodObject thisPod)
        {

            PodArtwork gotArtwork = default(PodArtwork);
            Image theImageMaybe;

            try
            {
                bool b_gotArtwork = false;

                int x = 0;
                for (x = 0; x <= thisPod.podArtwork.Length - 2; x++)
                {

                    gotArtwork = thisPod.podArtwork[x];

                    if (gotArtwork.songID == thisPodTrack.songID)
                    {
                        b_gotArtwork = true;
                        break;
                    }
                }


                if (b_gotArtwork)
                {
                    PodSubImageData thisBestArtworkInfo = pickBestArtworkSizeForPlayer(ref gotArtwork);
                    System.Drawing.Bitmap TransferrableArtwork = ((System.Drawing.Bitmap)(fetchArtworkFromPod(thisBestArtworkInfo, ref thisPod)));
                    theImageMaybe = TransferrableArtwork;
                    return theImageMaybe;
                }
            }
            catch (System.Exception ex)
            { }

            return null;

        }
    }

    public class TrackTransfer
    {
        /// <summary>
        /// Strips characters that Windows rejects in names, and % as well. Backslashes are kept so
        /// the folder levels written in the template survive: What? Now becomes What Now.
        /// </summary>
        public static string replaceBadFileNameCharacters(string thisPath)
        {
            return thisPath.Replace(":", "").Replace("<", "").Replace(">", "").Replace("?", "").Replace("%", "").Replace("/", "").Replace("*", "").Replace("|", "").Replace("\"", "");
        }

        /// <summary>
        /// This is applied to each tag value, so a backslash inside an artist, album, title or
        /// genre cannot add a folder level: AC\DC becomes ACDC.
        /// </summary>
        private static string replaceDirectoryFileDividers(string thisString)
        {
            return replaceBadFileNameCharacters(thisString.Replace("\\", ""));
        }

        /// <summary>
        /// With the default template, artist Foo, album Bar, track 3, title Mr. X and a FileSource
        /// ending in .mp3: %n becomes 03, the dot in the title is removed, and the result is
        /// musicFolderRootDir plus Foo\Bar\03 Mr X.mp3.
        /// </summary>
        public static string getTrackDestinationPath(PodTrack thisPodTrack)
        {
            string destinationFilepath;

            string thisFilename = GlobalVars.transferFileNameStyle;



            thisFilename = thisFilename.Replace("%t", replaceDirectoryFileDividers(thisPodTrack.Name)).Replace("%a", replaceDirectoryFileDividers(thisPodTrack.Artist)).Replace("%b", replaceDirectoryFileDividers(thisPodTrack.Album)).Replace("%g", replaceDirectoryFileDividers(thisPodTrack.Genre));

            // Track numbers 1 to 9 get a leading zero and larger ones are used as they are. Zero
            // or less removes %n entirely, which with the default template leaves a space before
            // the title.
            if (thisPodTrack.TrackNumberInAlbum > 0)
            {
                if (thisPodTrack.TrackNumberInAlbum < 10)
                {
                    string trackNum = "0" + thisPodTrack.TrackNumberInAlbum.ToString();
                    thisFilename = thisFilename.Replace("%n", trackNum);
                }
                else
                {
                    thisFilename = thisFilename.Replace("%n", thisPodTrack.TrackNumberInAlbum.ToString());
                }
            }
            else
            {
                thisFilename = thisFilename.Replace("%n", "");
            }

            // Every dot in the built name is dropped here, before the extension and its own dot
            // are appended.
            thisFilename = thisFilename.Replace(".", "");

            destinationFilepath = GlobalVars.musicFolderRootDir + replaceBadFileNameCharacters(thisFilename + getPodTrackExtension(thisPodTrack.FileSource));

            return destinationFilepath;
        }

        /// <summary>
        /// Returns everything from the last dot onward, the dot included, so ABCD.mp3 gives .mp3. A
        /// path with no dot makes Remove throw ArgumentOutOfRangeException.
        /// </summary>
        private static string getPodTrackExtension(string filePathToCheck)
        {
            return filePathToCheck.Remove(0, filePathToCheck.LastIndexOf("."));
        }

        /// <summary>
        /// Cuts the path after its last backslash and creates that folder along with any missing
        /// parents. Returns false if creation throws.
        /// </summary>
        private static bool checkAndBuildDirectory(string directoryPath)
        {
            try
            {
                System.IO.Directory.CreateDirectory(directoryPath.Remove(directoryPath.LastIndexOf("\\") + 1));
            }
            catch (System.Exception ex)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Resolves the root to a full path, or uses the current directory when it is unset, and
        /// adds a trailing separator before the prefix test. That way a root of C:\Music does not
        /// match C:\Music2\song.mp3. The test ignores case.
        /// </summary>
        private static bool isInsideMusicFolder(string filePath)
        {
            string rootDir = string.IsNullOrEmpty(GlobalVars.musicFolderRootDir) ? Directory.GetCurrentDirectory() : Path.GetFullPath(GlobalVars.musicFolderRootDir);
            if (!rootDir.EndsWith(Path.DirectorySeparatorChar.ToString()))
            {
                rootDir += Path.DirectorySeparatorChar;
            }
            return Path.GetFullPath(filePath).StartsWith(rootDir, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Device paths use colons as separators. They are turned into backslashes and the result
        /// is appended to the drive root.
        /// </summary>
        private static string getPodTrackPath(ref string filePathToCheck, ref PodObject thisPod)
        {
            return thisPod.driveInfo.RootDirectory.ToString() + filePathToCheck.Replace(":", "\\");
        }

        /// <summary>
        /// The steps run in order: the destination must pass the music folder check, its folder is
        /// created, and the file is copied with overwrite. PCLocation is recorded next, and only
        /// then is the track imported. Any failure before the import returns false without touching
        /// iTunes. A failed import also returns false, but the copied file stays in place.
        /// </summary>
        public static bool transferTrack(ref PodTrack thisPodTrack, ref PodObject thisPod)
        {
            string destinationFilepath = getTrackDestinationPath(thisPodTrack);
            string sourceFilepath = thisPodTrack.FileSource;

            
            try
            {
                if (!isInsideMusicFolder(destinationFilepath))
                {
                    return false;
                }

                checkAndBuildDirectory(destinationFilepath);

                if (!thisPod.isIPhone)
                {
                    // regular iPod
                    File.Copy(getPodTrackPath(ref sourceFilepath, ref thisPod), destinationFilepath, true);
                }
                else
                {
                    //iPhone
                    IPhoneInterface.copyFromPhone(sourceFilepath, destinationFilepath);
                }
                thisPodTrack.PCLocation = destinationFilepath;
            }
            catch (System.Exception ex)
            {
                return false;
            }

            if (ITunesLibInterface.importPodTrackToITunes(ref thisPodTrack))
            {
                thisPodTrack.isTransfered = true;
                thisPodTrack.isAlreadyOnPC = true;
            }
            else
            {
                return false;
            }
            if (string.CompareOrdinal(thisPodTrack.PCLocation, thisPodTrack.itTrackData.Location) != 0)
            {
                File.Delete(thisPodTrack.PCLocation);
            }
            return true;
        }
    }

    public class PodPlaylist
    {
        public string title;
        public uint[] trackIDs;
        public byte isMasterList;
        public uint mhypTotalLength;
        public uint mhypPlaylistItemCount;
        public uint numberOfTracks;
        public bool b_isInItunes;

        public PodPlaylist()
        {
            b_isInItunes = false;
        }
    }

    
    public class PlaylistTransfer
    {
        public bool finishedTransferring;
        public string currentPlaylist;
        public int totalTracksToTransfer;
        public int currentTrackTransferring;

        public delegate void StatusUpdateEventEventHandler();
        public event StatusUpdateEventEventHandler StatusUpdateEvent;

        /// <summary>
        /// totalTracksToTransfer reads 100 until transferPodTracks sets it to the playlist's track
        /// count.
        /// </summary>
        public PlaylistTransfer()
        {
            finishedTransferring = false;
            currentPlaylist = "";
            totalTracksToTransfer = 100;
            currentTrackTransferring = 0;
        }

        /// <summary>
        /// Maps each playlist track ID to the database track with the same TrackIDNum by linear
        /// search. An ID with no match leaves a null slot.
        /// </summary>
        public PodTrack[] getPodTracksForPlaylist(ref PodPlaylist thisPlaylist, ref PodObject thisPod)
        {
            PodTrack[] returnTrackData = new PodTrack[thisPlaylist.trackIDs.Length - 1];

            int x = 0;

            for (x = 0; x <= thisPlaylist.trackIDs.Length - 2; x++)
            {
                for (int y = 0; y <= thisPod.podDatabase.trackData.Length - 1; y++)
                {
                    if (thisPlaylist.trackIDs[x] == thisPod.podDatabase.trackData[y].TrackIDNum)
                    {
                        returnTrackData[x] = thisPod.podDatabase.trackData[y];
                        break;
                    }
                }
            }

            return returnTrackData;
        }

        /// <summary>
        /// Fires StatusUpdateEvent before each track, with currentTrackTransferring set to that
        /// track's 0-based index. Tracks already marked as on the PC are skipped.
        /// </summary>
        private void transferPodTracks(ref PodTrack[] thesePodTracks, ref PodObject thisPod)
        {
            totalTracksToTransfer = thesePodTracks.Length;
            for (int x = 0; x <= thesePodTracks.Length - 1; x++)
            {
                currentTrackTransferring = x;

                if (StatusUpdateEvent != null)
                {
                    StatusUpdateEvent();
                }
                if (!thesePodTracks[x].isAlreadyOnPC)
                {
                    TrackTransfer.transferTrack(ref thesePodTracks[x], ref thisPod);
                }
            }
        }

        /// <summary>
        /// Runs the whole copy synchronously: resolve the tracks, transfer them, then build the
        /// iTunes playlist from the itTrackData set during import. At the end it sets
        /// finishedTransferring, fires the event once more and returns true.
        /// </summary>
        public bool copyPlaylist(ref PodPlaylist thisPlaylist, ref PodObject thisPod)
        {
            finishedTransferring = false;
            currentPlaylist = thisPlaylist.title;
            PodTrack[] tracksForPlaylist = getPodTracksForPlaylist(ref thisPlaylist, ref thisPod);

            transferPodTracks(ref tracksForPlaylist, ref thisPod);

            ITunesLibInterface.copyPlaylistData(ref tracksForPlaylist, thisPlaylist.title);
            finishedTransferring = true;
            if (StatusUpdateEvent != null)
            {
                StatusUpdateEvent();
            }
            return true;
        }
    }

    public class itLibPlaylist
    {
        public string playlistName;
        public int trackCount;
        public iTunesLib.IITPlaylist itPlaylist;
    }
}
