/*
 * Reads the iTunes library's file tracks into itLibTrack records, checks each file on disk and
 * compares its TagLib tags with the iTunes name and artist. It then derives counts of tracks
 * without artwork, with mismatched tags and with duplicates. loadTrackMetaData also records the
 * extensions of library tracks in suppFileTypes, which isSupportedFile consults when
 * loadFolderData and addFolder walk a folder tree. Before the first loadTrackMetaData call, only
 * the built-in extensions are accepted. removeDuplicateTracks takes scanned paths and keeps those
 * missing from a second list, such as the paths from getITunesTrackPaths. Progress is published
 * through static MainWindow fields, after which updateStatusBar is raised.
 */
using System;
using System.Collections;
using System.CodeDom.Compiler;
using System.IO;
using iTunesLib;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Runtime.CompilerServices;

namespace metaIPod
{
    public class ITunesTrackLoader
    {
        /// <summary>
        /// Raised after the static MainWindow progress fields change, so handlers read the new
        /// values there; the ?. call skips it when nobody has subscribed.
        /// </summary>
        public event updateStatusBarEventHandler updateStatusBar;
        public delegate void updateStatusBarEventHandler();

        /// <summary>
        /// Lower-case extensions with a leading dot, each listed once; it is replaced by
        /// loadTrackMetaData and is null before that first call.
        /// </summary>
        private ArrayList suppFileTypes;

        /// <summary>
        /// Called from setMetaData()
        /// adds file extensions to list of supported filetypes
        /// </summary>
        private void addFileType(string path)
        {
            //Get extension from iTunesTrackLocation
            string thisType;
            // A path with no dot makes LastIndexOf return -1, so Remove throws and the path is
            // ignored; a null path is ignored the same way. Example: C:\Music\Song.MP3 keeps the
            // text from the last dot on and becomes .mp3.
            try
            {
                thisType = path.Remove(0, path.LastIndexOf(".")).ToLower();
            }
            catch (Exception)
            {
                return;
            }
            // PDF tracks are left out of the track list, so PDF files are not looked for either.
            if (thisType == ".pdf")
                return;

            // A linear scan keeps the list free of duplicates; with an empty list lastIndex is -1
            // and the loop does not run.
            int lastIndex = checked(suppFileTypes.Count - 1);
            for (int i = 0; i <= lastIndex; i = checked(i + 1))
            {
                if (Operators.ConditionalCompareObjectEqual(thisType, suppFileTypes[i], false))
                    return;
            }
            suppFileTypes.Add(thisType);
        }

        /// <summary>
        /// Fills the file-related fields of thisTrack from the iTunes file track and returns that
        /// record, which the caller assigns back.
        /// </summary>
        private itLibTrack setMetaData(ref itLibTrack thisTrack, ref IITFileOrCDTrack thisITLibTrack)
        {
            thisTrack.itTrackLocation = thisITLibTrack.Location;
            // This reflects whether the file exists, but loadTrackMetaData sets b_hasLocation to
            // true right after this returns.
            thisTrack.b_hasLocation = File.Exists(thisITLibTrack.Location);
            addFileType(thisITLibTrack.Location);

            // Only ever sets the flag; a track with no artwork keeps whatever value the record
            // already had.
            if (thisITLibTrack.Artwork.Count > 0)
                thisTrack.b_hasAlbumArt = true;

            // If TagLib cannot open or parse the file, the exception is swallowed and the meta
            // fields and mismatch flag keep their earlier values.
            try
            {
                TagLib.File thisFile = TagLib.File.Create(thisITLibTrack.Location);
                thisTrack.metaTitle = thisFile.Tag.Title;
                thisTrack.metaArtist = thisFile.Tag.FirstPerformer;
                thisTrack.metaAlbum = thisFile.Tag.Album;
                thisTrack.metaGenre = thisFile.Tag.FirstGenre;

                // Tags match when the iTunes name contains the tag title and the iTunes artist
                // contains the first performer, e.g. name "Song (Live)" with title "Song". Both
                // Contains calls run because & does not short-circuit, and a null title or
                // performer makes Contains throw, which leaves b_metaTagsMismatched unchanged.
                if (thisITLibTrack.Name.Contains(thisFile.Tag.Title) & thisITLibTrack.Artist.Contains(thisFile.Tag.FirstPerformer))
                    thisTrack.b_metaTagsMismatched = false;
                else
                    thisTrack.b_metaTagsMismatched = true;
            }
            catch(Exception ex)
            {
            }
            return thisTrack;
        }

        /// <summary>
        /// Builds one itLibTrack per iTunes file track, in library order, and stores the file
        /// tracks without a location in GlobalVars.itTracksWithoutLocation. Other track kinds are
        /// skipped, and a track whose reading throws is left out while the loop goes on.
        /// </summary>
        public itLibTrack[] loadTrackMetaData()
        {
            ArrayList tracksWithoutLocation = new ArrayList();
            // Replacing suppFileTypes here means each call rebuilds the extension list from the
            // current library.
            suppFileTypes = new ArrayList();
            ArrayList tempTracks = new ArrayList();
            MainWindow.progressBarMaxValue = GlobalVars.itunesLibInterface.itTracks.Length;
            checked
            {
                int lastTrackIndex = GlobalVars.itunesLibInterface.itTracks.Length - 1;
                for (int i = 0; i <= lastTrackIndex; i++)
                {
                    // The value runs from 0 to Length-1, so the bar stops one step short of its
                    // maximum.
                    MainWindow.progressBarValue = i;
                    try
                    {
                        itLibTrack thisTrack = new itLibTrack();
                        IITTrack thisITLibTrack = GlobalVars.itunesLibInterface.itTracks[i];
                        if (thisITLibTrack.Kind == ITTrackKind.ITTrackKindFile)
                        {
                            IITFileOrCDTrack thisITFileTrack = (IITFileOrCDTrack)thisITLibTrack;
                            thisTrack.itTrackData = thisITFileTrack;
                            thisTrack.b_fileExists = true;
                            thisTrack.itAlbum = thisITFileTrack.Album;
                            thisTrack.itTitle = thisITFileTrack.Name;
                            thisTrack.itArtist = thisITFileTrack.Artist;
                            thisTrack.itGenre = thisITFileTrack.Genre;
                            thisTrack.itPlayCount = thisITFileTrack.PlayedCount;
                            thisTrack.itRating = thisITFileTrack.Rating;
                            thisTrack.itSkipCount = thisITFileTrack.SkippedCount;

                            if (thisITFileTrack.Location != null)
                            {
                                thisTrack = this.setMetaData(ref thisTrack, ref thisITFileTrack);
                                // Overrides the File.Exists result from setMetaData, so any track
                                // with a non-null location string is marked as located, whether or
                                // not the file exists.
                                thisTrack.b_hasLocation = true;
                                //Fix for pdf files
                                if (!thisTrack.itTrackLocation.Contains(".pdf"))
                                {
                                    // The test is a case-sensitive substring match, so
                                    // C:\my.pdf.files\a.mp3 is dropped and a.PDF is kept.
                                    tempTracks.Add(thisTrack);
                                }
                            }
                            else
                            {
                                thisTrack.b_hasLocation = false;
                                // Tracks without a location are still returned with b_hasLocation
                                // false, and are also listed separately.
                                tracksWithoutLocation.Add(thisITFileTrack);
                                tempTracks.Add(thisTrack);
                            }
                        }
                    }
                    catch (Exception)
                    {
                    }
                    // Raised once per library item, including skipped and failed ones.
                    updateStatusBar?.Invoke();
                }

                GlobalVars.itTracksWithoutLocation = tracksWithoutLocation;
                // Copies the ArrayList into a typed array in the same order; an empty library
                // gives an empty array.
                itLibTrack[] result = new itLibTrack[tempTracks.Count];
                int lastIndex = tempTracks.Count - 1;
                for (int i = 0; i <= lastIndex; i++)
                {
                    result[i] = (itLibTrack)tempTracks[i];
                }
                return result;
            }
        }

        /// <summary>
        /// Counts entries of GlobalVars.iTunesLibraryTracks whose b_hasAlbumArt is false, including
        /// tracks without a location.
        /// </summary>
        public int getNoAlbumArtCount()
        {
            int count = 0;
            checked
            {
                int lastIndex = GlobalVars.iTunesLibraryTracks.Length - 1;
                for (int i = 0; i <= lastIndex; i++)
                {
                    if (!GlobalVars.iTunesLibraryTracks[i].b_hasAlbumArt)
                    {
                        count++;
                    }
                }
            }
            return count;
        }

        /// <summary>
        /// Counts located tracks that are flagged as mismatched; tracks without a location never go
        /// through TagLib and are excluded by the b_hasLocation test.
        /// </summary>
        public int getMismatchedTrackCount()
        {
            int count = 0;
            checked
            {
                int lastIndex = GlobalVars.iTunesLibraryTracks.Length - 1;
                for (int i = 0; i <= lastIndex; i++)
                {
                    if (GlobalVars.iTunesLibraryTracks[i].b_metaTagsMismatched & GlobalVars.iTunesLibraryTracks[i].b_hasLocation)
                    {
                        count++;
                    }
                }
            }
            return count;
        }

        /// <summary>
        /// Accepts a path whose lower-cased extension is one of the thirteen built-in audio and
        /// video types, or one gathered from the library; binary comparison works because the
        /// extension is already lower case. Any exception yields false, such as a path without a
        /// dot, or a non-built-in extension while suppFileTypes is still null.
        /// </summary>
        private bool isSupportedFile(string path)
        {
            try
            {
                string thisType = path.Remove(0, path.LastIndexOf(".")).ToLower();
                if (Operators.CompareString(thisType, ".mp3", false) == 0 | Operators.CompareString(thisType, ".m4a", false) == 0 | Operators.CompareString(thisType, ".m4b", false) == 0 | Operators.CompareString(thisType, ".m4p", false) == 0 | Operators.CompareString(thisType, ".m4v", false) == 0 | Operators.CompareString(thisType, ".m4r", false) == 0 | Operators.CompareString(thisType, ".3gp", false) == 0 | Operators.CompareString(thisType, ".aac", false) == 0 | Operators.CompareString(thisType, ".mp4", false) == 0 | Operators.CompareString(thisType, ".aiff", false) == 0 | Operators.CompareString(thisType, ".aif", false) == 0 | Operators.CompareString(thisType, ".aifc", false) == 0 | Operators.CompareString(thisType, ".wav", false) == 0)
                {
                    return true;
                }
                int lastIndex = checked(suppFileTypes.Count - 1);
                for (int i = 0; i <= lastIndex; i = checked(i + 1))
                {
                    if (Operators.ConditionalCompareObjectEqual(thisType, suppFileTypes[i], false))
                    {
                        return true;
                    }
                }
            }
            catch (Exception)
            {
            }
            return false;
        }

        /// <summary>
        /// A depth-first walk: each subfolder is fully scanned before the files of thisDir, so
        /// deeper files come first in filePaths. iteration is the depth below the root given to
        /// loadFolderData, starting at 1.
        /// </summary>
        private void addFolder(ref string thisDir, ref ArrayList filePaths, int iteration)
        {
            string thisFullDir = thisDir;
            string[] thisDirs = Directory.GetDirectories(thisFullDir);
            checked
            {
                int lastDirIndex = thisDirs.Length - 1;
                for (int d = 0; d <= lastDirIndex; d++)
                {
                    this.addFolder(ref thisDirs[d], ref filePaths, iteration + 1);
                    // Progress is reported only inside folders two levels below the root, e.g.
                    // root\Artist\Album, with the bar spanning that folder's subfolders; a
                    // shallower tree moves no progress here.
                    if (iteration == 2)
                    {
                        MainWindow.progressBarMaxValue = thisDirs.Length;
                        MainWindow.progressBarValue = d;
                        updateStatusBar?.Invoke();
                    }
                }
            }
            // Files are filtered by extension only; their contents are not opened.
            string[] thisFiles = Directory.GetFiles(thisFullDir);
            checked
            {
                int lastFileIndex = thisFiles.Length - 1;
                for (int i = 0; i <= lastFileIndex; i++)
                {
                    string thisFile = thisFiles[i];
                    if (this.isSupportedFile(thisFile))
                    {
                        filePaths.Add(thisFile);
                    }
                }
            }
        }


        /// <summary>
        /// Collects supported file paths from every subfolder of thisDir at any depth; files lying
        /// directly in thisDir are not scanned. Errors from Directory.GetDirectories or GetFiles
        /// are not caught and reach the caller.
        /// </summary>
        public ArrayList loadFolderData(string thisDir)
        {
            ArrayList filePaths = new ArrayList();
            string thisFullDir = thisDir;
            string[] thisDirs = Directory.GetDirectories(thisFullDir);
            checked
            {
                int lastIndex = thisDirs.Length - 1;
                for (int d = 0; d <= lastIndex; d++)
                {
                    this.addFolder(ref thisDirs[d], ref filePaths, 1);
                }
                return filePaths;
            }
        }
        /// <summary>
        /// Compares every pair i&lt;j of GlobalVars.iTunesLibraryTracks, O(n²). It marks both
        /// tracks of each match and returns the number of matched pairs. Flags are not cleared
        /// first, so a repeat call on the same array skips any track already flagged in the j
        /// position.
        /// </summary>
        public int countDuplicates()
        {
            if (GlobalVars.iTunesLibraryTracks == null)
            {
                return 0;
            }
            int count = 0;
            checked
            {
                int lastIndex = GlobalVars.iTunesLibraryTracks.Length - 1;
                for (int i = 0; i <= lastIndex; i++)
                {
                    // Operators.CompareString treats null like an empty string, so the "" test
                    // also rejects a null title on j, and a null artist or album equals an empty
                    // one. Extensions compare case-sensitively, so .MP3 and .mp3 differ.
                    for (int j = i + 1; j <= unchecked(GlobalVars.iTunesLibraryTracks.Length - 1); j++)
                    {
                        // Pairs need equal title, artist, album and extension, with track i
                        // located and titles not empty. Once j is flagged it is never matched
                        // again, so three copies count as two.
                        if (GlobalVars.iTunesLibraryTracks[i].b_hasLocation & !(Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].metaTitle, "", false) == 0) & !(GlobalVars.iTunesLibraryTracks[i].metaTitle == null) & !(Operators.CompareString(GlobalVars.iTunesLibraryTracks[j].metaTitle, "", false) == 0) & (Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].metaTitle, GlobalVars.iTunesLibraryTracks[j].metaTitle, false) == 0 & Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].metaArtist, GlobalVars.iTunesLibraryTracks[j].metaArtist, false) == 0) & Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].metaAlbum, GlobalVars.iTunesLibraryTracks[j].metaAlbum, false) == 0 & !GlobalVars.iTunesLibraryTracks[j].b_hasDuplicate && Operators.CompareString(Path.GetExtension(GlobalVars.iTunesLibraryTracks[i].itTrackLocation), Path.GetExtension(GlobalVars.iTunesLibraryTracks[j].itTrackLocation), false) == 0)
                        {
                            GlobalVars.iTunesLibraryTracks[i].b_hasDuplicate = true;
                            GlobalVars.iTunesLibraryTracks[j].b_hasDuplicate = true;
                            count++;
                        }
                    }
                }
            }
            return count;
        }
        /// <summary>
        /// Returns the entries of listWithExtras that are not in fullList, as an array
        /// </summary>
        public string[] removeDuplicateTracks(ref ArrayList listWithExtras, ref ArrayList fullList)
        {
            // Each entry of listWithExtras is searched linearly in fullList, so the cost grows
            // with the product of the two sizes.
            ArrayList returnArray = new ArrayList();
            checked
            {
                int lastIndex = listWithExtras.Count - 1;
                for (int i = 0; i <= lastIndex; i++)
                {
                    // When GlobalVars.cancelFolderScan is set, the loop stops and only the entries
                    // gathered so far are returned.
                    if (GlobalVars.cancelFolderScan)
                        break;

                    bool trackExists = false;
                    MainWindow.progressBarValue = i;
                    MainWindow.progressBarMaxValue = listWithExtras.Count;
                    MainWindow.analyzeStatusLabel = (Conversions.ToString(listWithExtras[i]));
                    updateStatusBar?.Invoke();
                    int lastFullIndex = fullList.Count - 1;
                    for (int j = 0; j <= lastFullIndex; j++)
                    {
                        // Both entries are lowered through late binding, so they must be strings;
                        // C:\Music\A.mp3 and c:\music\a.MP3 match, and the lowered strings are
                        // compared in binary.
                        if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(listWithExtras[i], null, "ToLower", new object[0], null, null, null), NewLateBinding.LateGet(fullList[j], null, "ToLower", new object[0], null, null, null), false))
                        {
                            trackExists = true;
                            break;
                        }
                    }
                    if (!trackExists)
                    {
                        returnArray.Add(listWithExtras[i]);
                    }
                }

                //Convert arraylist to array
                string[] result = new string[returnArray.Count];
                int lastResultIndex = returnArray.Count - 1;
                for (int i = 0; i <= lastResultIndex; i++)
                {
                    result[i] = Conversions.ToString(returnArray[i]);
                }
                return result;
            }
        }
        /// <summary>
        /// Lists every non-null Location from GlobalVars.iTunesLibraryTracks, in library order.
        /// </summary>
        public ArrayList getITunesTrackPaths(ref itLibTrack[] thisITLibTracks)
        {
            ArrayList _paths = new ArrayList();
            checked
            {
                int lastIndex = GlobalVars.iTunesLibraryTracks.Length - 1;
                for (int i = 0; i <= lastIndex; i++)
                {
                    // Reads the location live from the iTunes track data rather than from the
                    // stored itTrackLocation.
                    if(GlobalVars.iTunesLibraryTracks[i].itTrackData.Location != null)
                        _paths.Add(GlobalVars.iTunesLibraryTracks[i].itTrackData.Location);
                }
            }
            return _paths;
        }
       
     
    }
}
