using System;

namespace metaIPod
{
    public partial class DLG_FixNoLocationTracks
    {
        /// <summary>
        /// Tracks queued for removal from iTunes; nothing is deleted until Accept runs
        /// deleteNoLocationTracks, and buildList hides every entry held here.
        /// </summary>
        private System.Collections.ArrayList autoFoundTracks;
        private System.Collections.ArrayList track_renamedDuplicates;

        public static int noLocationTracksCount = 0;

        /////duplicate of a no-location track in iTunes
        /////originalLocation is what file to use to create a new track based on a no-location track
        private iTunesLib.IITTrack renameTrackToExistingLocation(ref iTunesLib.IITTrack track, string originalLocation)
        {
            string trackTitle;
            string trackArtist;
            string trackAlbum;
            int trackRating;
            int trackPlayCount;
            string trackGenre;
		
		    trackTitle = track.Name;
		    trackArtist = track.Artist;
		    trackAlbum = track.Album;

            trackPlayCount = track.PlayedCount;
		    trackRating = track.Rating;
		    trackGenre = track.Genre;
		
            // AddFile appends the new entry, so the last item of LibraryPlaylist.Tracks is read as
            // the track just added.
            ITunesLibInterface.itApp.LibraryPlaylist.AddFile(originalLocation);

            iTunesLib.IITTrack renamedTrack = ITunesLibInterface.itApp.LibraryPlaylist.Tracks[ITunesLibInterface.itApp.LibraryPlaylist.Tracks.Count];
		    // The copied fields are applied, and the old entry deleted, only when the added file's
		    // title equals the old title; otherwise the no-location track is kept and null is
		    // returned.
		    if (renamedTrack.Name == trackTitle) {
			    // Each property is set in its own try so one rejected value does not stop the rest
			    // from being copied.
			    try {
				    renamedTrack.Artist = trackArtist;
			    } catch (Exception ex) {
			    }
			    try {
				    renamedTrack.Album = trackAlbum;
			    } catch (Exception ex) {
			    }
			    try {
				    renamedTrack.PlayedCount = trackPlayCount;
			    } catch (Exception ex) {
			    }
			    try {
				    renamedTrack.Rating = trackRating;
			    } catch (Exception ex) {
			    }
			    try {
				    renamedTrack.Genre = trackGenre;
			    } catch (Exception ex) {
			    }				
			
			    //finally delete the no-location track
			    track.Delete();
			
			    return renamedTrack;
		    }

            return null;
        }

        /////rename all the no-location tracks off the dialog
        private void renameAllTracksFromDLGValue()
        {
            for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++)
            {
                if (GlobalVars.iTunesLibraryTracks[x].noLocationDLGlocation != null)
                {
                    itLibTrack track = GlobalVars.iTunesLibraryTracks[x];
                    iTunesLib.IITTrack oldTrack = GlobalVars.iTunesLibraryTracks[x].itTrackData;
                    iTunesLib.IITTrack renamedTrack = renameTrackToExistingLocation(ref oldTrack, GlobalVars.iTunesLibraryTracks[x].noLocationDLGlocation);
                    // A null renamedTrack means the titles did not match: the track keeps its
                    // old entry and stays without a location.
                    GlobalVars.iTunesLibraryTracks[x].itTrackData = (iTunesLib.IITFileOrCDTrack)oldTrack;
                    track.itTrackData = (iTunesLib.IITFileOrCDTrack)(renamedTrack ?? oldTrack);
                    GlobalVars.iTunesLibraryTracks[x].b_hasLocation = renamedTrack != null;
                }
            }
        }

        /////remove all indexes of the iTunesLibraryTracks array where the item isn't really anything
        private void removeEmptyIndexesOfITLibTracks()
        {
            System.Collections.ArrayList arTracks = new System.Collections.ArrayList();
            for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++) {
                if (GlobalVars.iTunesLibraryTracks[x] != null) {
                    arTracks.Add(GlobalVars.iTunesLibraryTracks[x]);
                }
            }
		
		    // Sized to the non-null count, so tracks deleted in deleteNoLocationTracks leave no
		    // null slots for later loops over iTunesLibraryTracks.
		    itLibTrack[] array = new itLibTrack[arTracks.Count];
		    for (int x = 0; x <= arTracks.Count - 1; x++) {
			    array[x] = (itLibTrack) arTracks[x];
		    }
		
		    GlobalVars.iTunesLibraryTracks = array;
        }

        /////actually delete the selected tracks from the iTunes library
        private void deleteNoLocationTracks()
        {
            for (int x = 0; x <= autoFoundTracks.Count - 1; x++) {
			    itLibTrack track = (itLibTrack) autoFoundTracks[x];
			    iTunesLib.IITTrack trackData = track.itTrackData;
			    trackData.Delete();
                // Decremented once per queued entry; each track is queued only once.
                noLocationTracksCount -= 1;
			
                for (int i = 0; i <= (GlobalVars.iTunesLibraryTracks.Length - 1); i++) {
				    //if the track in the index is not null
				    //and if the track at the index in question is the one we're 
				    //deleting then set it to null in the main globalvars
				    //then later clean it up
				    if (GlobalVars.iTunesLibraryTracks[i] != null && GlobalVars.iTunesLibraryTracks[i].Equals(autoFoundTracks[x])) {
					    GlobalVars.iTunesLibraryTracks[i] = null;
				    }
			    }				
            }
		
		    removeEmptyIndexesOfITLibTracks();
        }

        private void OK_Button_Click(object sender, EventArgs e)
        {
		    // Renaming runs before deletion; a track both given a location and queued in
		    // autoFoundTracks is renamed first and then deleted through its replaced itTrackData.
		    renameAllTracksFromDLGValue();
		    deleteNoLocationTracks();
		
            // Cancel only closes the dialog, but fields such as noLocationDLGlocation and
            // b_hasDuplicate set on the shared tracks stay set.
            DialogResult = System.Windows.Forms.DialogResult.OK;
            Close();
	    }

        private void Cancel_Button_Click(object sender, EventArgs e)
        {
		    DialogResult = System.Windows.Forms.DialogResult.Cancel;
		    Close();
	    }

        private void DLG_FixNoLocationTracks_Load(object sender, System.EventArgs e)
        {
            buildNoLocationTracksList();
            buildList();
        }

        #region build the list of tracks to be fixed

        /////flag every track with no location that has a duplicate
        private void buildNoLocationTracksList()
        {		
		    for (int x=0;x<=GlobalVars.iTunesLibraryTracks.Length-1;x++) {
			    if (GlobalVars.iTunesLibraryTracks[x].b_hasLocation ==false) {
				    //check for a duplicate track
				    GlobalVars.iTunesLibraryTracks[x].b_hasDuplicate = trackHasDuplicate(ref GlobalVars.iTunesLibraryTracks[x]);
			    }
		    }
        }

        /////return the duplicate of a track, or null when it has none
        private itLibTrack findDuplicate(ref itLibTrack track)
        {
            for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++)
            {
                //if this track does not match AND ... can't use same
                //compare properties but make sure not same objects, go!
                if (track.Equals(GlobalVars.iTunesLibraryTracks[x]) == false &&
                    track.itTitle != "" &&
                    track.itArtist != null)
                {

                    if (GlobalVars.iTunesLibraryTracks[x].b_hasLocation &&
                        GlobalVars.iTunesLibraryTracks[x].itTitle == track.itTitle &&
                        GlobalVars.iTunesLibraryTracks[x].itArtist == track.itArtist &&
                        GlobalVars.iTunesLibraryTracks[x].itAlbum == track.itAlbum)
                    {
                        return GlobalVars.iTunesLibraryTracks[x];
                    }
                }
            }
            return null;
        }

        /////see if an object track in iTunesLibraryObjects has a duplicate
	    /////based purely upon song title artist and album right now			
        private bool trackHasDuplicate(ref itLibTrack track)
        {
            for(int x=0;x<=GlobalVars.iTunesLibraryTracks.Length - 1;x++) {
                //if this track does not match AND ... can't use same
                //compare properties but make sure not same objects, go!
			    if(track.Equals(GlobalVars.iTunesLibraryTracks[x])==false &&				
				    track.itTitle != "" && 
				    track.itArtist != null) { 

                    if(GlobalVars.iTunesLibraryTracks[x].b_hasLocation &&
                        GlobalVars.iTunesLibraryTracks[x].itTitle == track.itTitle &&
                        GlobalVars.iTunesLibraryTracks[x].itArtist == track.itArtist &&
					    GlobalVars.iTunesLibraryTracks[x].itAlbum == track.itAlbum) {
                            return true;
					    }
			    }
		    }
            return false;
        }

        /////make a text for track location listview item when no location
        private string responseForUnfound(ref itLibTrack track)
        {
            // A track whose itTrackLocation is null always shows "?", even if a location was
            // picked for it in this dialog.
            if (track.itTrackLocation != null)
            {
                if ((!(track.noLocationDLGlocation == null)))
                {
                    if ((!track.b_hasDuplicate))
                    {
                        return track.noLocationDLGlocation;
                    }
                    else
                    {
                        return "Duplicate in iTunes";
                    }
                }
                else
                {
                    //for no-location tracks' column value
                    return "?";
                }
            }
            else
            {
                return "?";
            }
        }

        /////return a listviewItem and set properties
        private System.Windows.Forms.ListViewItem createListviewItem(ref itLibTrack track, int x)
        {				
		    System.Windows.Forms.ListViewItem lv_item = new System.Windows.Forms.ListViewItem(track.itTitle);
		    lv_item.SubItems.Add(track.itArtist);
		    lv_item.SubItems.Add(track.itAlbum);
            // Rating is stored on a 0-100 scale; dividing by 20 shows stars, e.g. 60 becomes 3 and
            // 70 becomes 3.5.
            lv_item.SubItems.Add((track.itRating / 20d).ToString());
		    lv_item.SubItems.Add(track.itGenre);
		    lv_item.SubItems.Add(track.itPlayCount.ToString());      
			
		    //add the correct image icon depending if not found	
		    string text = responseForUnfound(ref track);
		    lv_item.SubItems.Add(text);
            // These strings decide the icon: index 2 for a duplicate, 1 for a found location, 0
            // for unresolved, matching the key order set in ImageList1.
            if (text == "Duplicate in iTunes")
            {
                lv_item.ImageIndex = 2;
            }
            else if (text != "?")
            {
                lv_item.ImageIndex = 1;
            }
            else
            {
                lv_item.ImageIndex = 0;
            }
		    lv_item.Tag = track;

            return lv_item;
        }

        /////create each listview item to be displayed in dialog
        private void buildList()
        {
		    ListView1.Items.Clear();
		    for(int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++) {
                if (GlobalVars.iTunesLibraryTracks[x].b_hasLocation == false && autoFoundTracks.Contains(GlobalVars.iTunesLibraryTracks[x]) ==false) 
                {
				    System.Windows.Forms.ListViewItem lv_item =  createListviewItem(ref GlobalVars.iTunesLibraryTracks[x], x);		
				    ListView1.Items.Add(lv_item);
			    }			
		    }
		    ListView1.Refresh();
        }

        private void btn_autoFindTracks_Click(System.Object sender, System.EventArgs e)
        {
		    autoFindTracks();
            buildList();
        }

        #endregion

        /////look up a location in the folder tracks for every library track
        /////and flag the tracks that already exist elsewhere in the library
        private void autoFindTracks()
        {
		    ProgressBar1.Visible = true; // show progress bar now
		    ProgressBar1.Maximum = GlobalVars.iTunesLibraryTracks.Length;
		    for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++) 
            {
			    // Value runs from 0 to Length-1, so the bar never quite reaches Maximum.
			    ProgressBar1.Value = x;
			    ProgressBar1.Refresh();
                
                itLibTrack track = GlobalVars.iTunesLibraryTracks[x];
                if (track.b_hasLocation)
                {
                    continue;
                }

                // Runs over every no-location track and overwrites any location chosen manually
                // for them.
                track.noLocationDLGlocation = checkForMatch(ref track);
                
                // A track flagged here as a duplicate keeps that flag; nothing below clears
                // b_hasDuplicate.
                if(track.noLocationDLGlocation == null && originalLocationFoundAgain(ref track) == true)
                {
                    track.b_hasDuplicate = true;
                }
            }
		    ProgressBar1.Visible = false;
        }

        /////return the location of a folder track with the same title and artist
        private string checkForMatch(ref itLibTrack track)
        {
            for (int x = 0; x <= GlobalVars.globalFolderTracks.Count - 1; x++) 
            {
			    folderTrack candidate = (folderTrack) GlobalVars.globalFolderTracks[x];
                try
                {
                    // Matches on title and artist only, unlike the duplicate checks which also
                    // compare album; the first folder track matching wins. The non-short-circuit &
                    // evaluates both comparisons.
                    if (candidate.name == track.itTitle & candidate.artist == track.itArtist)
                    {
                        return candidate.location;
                    }
				}
                catch
                {
				}					
			}
            return null;
        }

        /////sees if track with this location, title and artist exists already in all tracks list
        private bool originalLocationFoundAgain(ref itLibTrack track)
        {
            for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++) 
            {
			    if(track.Equals(GlobalVars.iTunesLibraryTracks[x])==false &&
                   GlobalVars.iTunesLibraryTracks[x].b_hasLocation == true &&
				   GlobalVars.iTunesLibraryTracks[x].itTitle == track.itTitle && 
				   GlobalVars.iTunesLibraryTracks[x].itArtist == track.itArtist &&
				   GlobalVars.iTunesLibraryTracks[x].itAlbum == track.itAlbum &&
				   GlobalVars.iTunesLibraryTracks[x].itTrackLocation != null) {
				    
                    return true;
			    }
		    }
            return false;
        }

        /////show the details of the double-clicked track
        private void ListView1_DoubleClick(object sender, System.EventArgs e)
        {           
		    DLG_ViewTrackDetails dlgDetails = My.MyProject.Forms.DLG_ViewTrackDetails;
		    // SelectedItems[0] needs at least one selected row; a double-click on empty space with
		    // nothing selected throws here.
		    itLibTrack track = (itLibTrack) ListView1.SelectedItems[0].Tag;
            iTunesLib.IITFileOrCDTrack trackData = track.itTrackData;
		    dlgDetails.openWithITTrack(ref trackData);
		    // Written back because openWithITTrack takes the track by ref and may replace it.
		    track.itTrackData = trackData;
        }

        /////mark every no-location track without a found location for deletion
        private void btn_DeleteNoLocationTracks_Click(System.Object sender, System.EventArgs e)
        {
            for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++) {
			    // Only tracks without a location and with no found or picked location are queued;
			    // the Contains check stops a track being queued twice.
			    if (GlobalVars.iTunesLibraryTracks[x].b_hasLocation == false & GlobalVars.iTunesLibraryTracks[x].noLocationDLGlocation == null && !autoFoundTracks.Contains(GlobalVars.iTunesLibraryTracks[x])) {
				    autoFoundTracks.Add(GlobalVars.iTunesLibraryTracks[x]);
			    }
		    }
		
		    buildList();
        }

        /////set no location manually back to null for selected tracks
        private void ResetLocationToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
            if (ListView1.SelectedItems.Count == 0)
            {
                return;
            }
             
            for(int x =0 ; x<= ListView1.SelectedItems.Count-1; x++) {
			    itLibTrack track = (itLibTrack) ListView1.SelectedItems[x].Tag;
			    track.noLocationDLGlocation = null;
            }
            buildList();
        }

        /////show a file open dialog and manually find the track
        private void ManuallyFindLocationToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
            if (ListView1.SelectedItems.Count != 1)
            {
                 return;
            }
		
		    if (ofd_manuallyFindTrack.ShowDialog() == System.Windows.Forms.DialogResult.OK) 
            {
			    // CheckFileExists is the dialog's option flag, not a check on the chosen file, so
			    // this is true whenever that option is on.
			    if (ofd_manuallyFindTrack.CheckFileExists) 
                {
				    itLibTrack track = (itLibTrack) ListView1.SelectedItems[0].Tag;
				    track.noLocationDLGlocation = ofd_manuallyFindTrack.FileName;
			    }
		    }
		    buildList();
        }

        /////delete the selected track listed off the dialog, it's deleted as track from iTunes later
        private void DeleteTrackFromITunesToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
             if (ListView1.SelectedItems.Count == 0)
             {
                return;
             }
             
            for (int x = 0; x <= ListView1.SelectedItems.Count - 1; x++)
            {
			    itLibTrack track = (itLibTrack) ListView1.SelectedItems[x].Tag;
   
			    // Unlike the button handlers, this does not rebuild the list, so the rows stay
			    // visible until the next buildList.
			    if (!autoFoundTracks.Contains(track))
			    {
			        autoFoundTracks.Add(track);
			    }
            }           
        }

        /////clear out all stuff
        private void ResetAllTrackLocationsToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
		    for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++){
			    GlobalVars.iTunesLibraryTracks[x].noLocationDLGlocation = null;
		    }
            // Replacing the list un-queues every pending deletion as well as clearing the chosen
            // locations.
            autoFoundTracks = new System.Collections.ArrayList();
            buildList();
        }

        private void btn_deleteTrackWithDuplicates_Click(System.Object sender, System.EventArgs e)
        {
		    for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++) {
			    if (GlobalVars.iTunesLibraryTracks[x].b_hasDuplicate && GlobalVars.iTunesLibraryTracks[x].b_hasLocation == false && !autoFoundTracks.Contains(GlobalVars.iTunesLibraryTracks[x])) {
				    autoFoundTracks.Add(GlobalVars.iTunesLibraryTracks[x]);
			    }
		    }
		    buildList();
        }

        private void btn_MergeDuplicates_Click(System.Object sender, System.EventArgs e)
        {
		    ProgressBar1.Visible = true; // show progress bar now
		    ProgressBar1.Maximum = GlobalVars.iTunesLibraryTracks.Length;
		    for (int x = 0; x <= GlobalVars.iTunesLibraryTracks.Length - 1; x++) {
			    ProgressBar1.Value = x;
			    ProgressBar1.Refresh();
			
			    itLibTrack track = GlobalVars.iTunesLibraryTracks[x];
			
			    if (track.b_hasDuplicate & track.b_hasLocation == false) {
				    //find the duplicate and merge play count and rating into it
				    itLibTrack duplicate = findDuplicate(ref track);
                    if (duplicate == null)
                    {
                        continue;
                    }
                    // Merge keeps the higher play count and fills the rating only when the
                    // duplicate has none; a rating of 0 means unrated. These writes go straight to
                    // iTunes and are not undone by Cancel.
                    if (duplicate.itTrackData.PlayedCount < track.itTrackData.PlayedCount)
                    {
                        duplicate.itTrackData.PlayedCount = track.itTrackData.PlayedCount;
                    }
                    if (duplicate.itTrackData.Rating == 0)
                    {
                        duplicate.itTrackData.Rating = track.itTrackData.Rating;
                    }
			    }
		    }

            ProgressBar1.Visible = false;
        }
    }
}
