/*
 * Computes a suggested star rating for every library track from its play and skip counts against
 * library-wide averages, shows the suggestions in a list, and writes accepted ones back into the
 * shared GlobalVars.iTunesLibraryTracks array. Suggestions are computed once when the form is
 * first shown, before the list is filled, because each list row reads the suggestion stored on its
 * track. Both accept buttons copy the suggestion into the track's rating fields through
 * updateTrackInGlobalLib. The two check boxes control which rows are listed and whether Accept All
 * may replace ratings that are already set.
 */
using System;

namespace metaIPod {
    using Microsoft.VisualBasic;
    using System;
    using System.Windows.Forms;
    using System.Diagnostics;
    
    public partial class DLG_AutoAssignRatings :System.Windows.Forms.Form
    {
        /// <summary>
        /// Mirrors the hide check box; starts true to match its designer default.
        /// </summary>
        private bool hideTracksWithRatings;
        /// <summary>
        /// Mirrors the overwrite check box; only read by Accept All.
        /// </summary>
        private bool overwriteExistingRatings;

        public DLG_AutoAssignRatings()
        {
            // Shown fires after construction, when the form is displayed, so the shared track
            // array is read then and not here.
            Shown += frmAutoAssign_Load;
            // This call is required by the Windows Form Designer.
            InitializeComponent();
            hideTracksWithRatings = true;
            overwriteExistingRatings = false;
        }
        public static int tracksWithoutRatingsCount = 0;
        /// <summary>
        /// Counts tracks whose rating is 0 and that have a location, storing the total in the
        /// static field for callers that need it without opening the form.
        /// </summary>
        public static void updateTracksWithoutRatingsCount()
        {
            int tracksWithoutRatings = 0;
            int i = 0;
            for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
            {
                if (GlobalVars.iTunesLibraryTracks[i].itRating == 0 && GlobalVars.iTunesLibraryTracks[i].b_hasLocation)
                {
                    tracksWithoutRatings += 1;
                }
            }
            tracksWithoutRatingsCount = tracksWithoutRatings;
        }
        
        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try {
                if (disposing) {
                    if ((components != null)) {
                        components.Dispose();
                    }
                }
            }
            finally {
                base.Dispose(disposing);
            }
        }

        private void frmAutoAssign_Load(object sender, EventArgs e)
        {
            getAssignments();
            populateListView();
        }
        private void OK_Button_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.Close();
        }
        private void btn_Cancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Close();
        }
        /// <summary>
        /// Ratings use a 0 to 100 scale, 20 per star, so 80 shows as "4" and 60 as "3"; 0 shows as
        /// an empty cell.
        /// </summary>
        private string translateRating(int intVal)
        {
            string stars = "";
            if (intVal > 0) {
                stars = (intVal / 20.0).ToString();
            }
            return stars;
        }
        /// <summary>
        /// Builds one row in column order (title, artist, album, rating, suggestion), using image 0
        /// (star) for unrated tracks and image 1 (check) for rated ones. The track is kept in Tag
        /// so the accept buttons can find it again.
        /// </summary>
        private ListViewItem createAssignmentLine(ref itLibTrack itTrackData)
        {
            ListViewItem li = new ListViewItem(itTrackData.itTitle);
            li.SubItems.Add(itTrackData.itArtist);
            li.SubItems.Add(itTrackData.itAlbum);
            li.SubItems.Add(translateRating(itTrackData.itRating));
            li.SubItems.Add(translateRating(itTrackData.autoRatingAssignment));
            if (itTrackData.itRating == 0) {
                li.ImageIndex = 0;
            } else {
                li.ImageIndex = 1;
            }
            li.Tag = itTrackData;
            return li;
        }
        private void populateListView()
        {
            ListView1.Items.Clear();
            int i = 0;
            for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++) {
                itLibTrack track = GlobalVars.iTunesLibraryTracks[i];
                // When hiding, only tracks with rating 0 get a row.
                if (hideTracksWithRatings == true) {
                    if (track.itRating == 0) {
                        ListView1.Items.Add(createAssignmentLine(ref track));
                    }
                } else {
                    ListView1.Items.Add(createAssignmentLine(ref track));
                }
            }
        }
        private void chkbx_hideAlreadyHaveRatings_CheckedChanged(object sender, EventArgs e)
        {
            hideTracksWithRatings = chkbx_hideAlreadyHaveRatings.Checked;
            populateListView();
        }
        private double getAvgSkipCount()
        {
            double totalSkips = 0;
            int i = 0;
            for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++) {
                itLibTrack t = GlobalVars.iTunesLibraryTracks[i];
                totalSkips += t.itSkipCount;
            }
            // An empty track array gives 0 divided by 0, which is NaN for doubles.
            return totalSkips / GlobalVars.iTunesLibraryTracks.Length;
        }
        private double getAvgPlayCount()
        {
            double totalPlays = 0;
            int i = 0;
            for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++) {
                itLibTrack t = GlobalVars.iTunesLibraryTracks[i];
                totalPlays += t.itPlayCount;
            }
            return totalPlays / GlobalVars.iTunesLibraryTracks.Length;
        }
        /// <summary>
        /// The suggestion is written into each shared track object, since itLibTrack is a reference
        /// type (updateTrackInGlobalLib returns null for it). Branches are tried in order and the
        /// first match wins.
        /// </summary>
        private void getAssignments()
        {
            double avgPlays = getAvgPlayCount();
            double playskipratio;

            double overallPlaySkipration = avgPlays / getAvgSkipCount();

            int i = 0;
            for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++) {
                itLibTrack t = GlobalVars.iTunesLibraryTracks[i];
                // Double division, so a zero skip count gives infinity, and zero plays with zero
                // skips gives NaN, which fails every ratio comparison. Example: average plays 5,
                // average skips 2, overall ratio 2.5; a track with 8 plays and 2 skips has ratio
                // 4, passes 8 > 5 and 4 > 2.5, and gets 80.
                playskipratio = (double)t.itPlayCount / (double)t.itSkipCount;
                if (t.itPlayCount > avgPlays * 2) {
                    t.autoRatingAssignment = 100;
                } else if (t.itPlayCount > avgPlays & playskipratio > 15 & playskipratio > overallPlaySkipration * 2) {
                    t.autoRatingAssignment = 100;
                } else if (t.itPlayCount > avgPlays & playskipratio > overallPlaySkipration) {
                    t.autoRatingAssignment = 80;
                } else if (t.itPlayCount > 10 & playskipratio >= 10) {
                    t.autoRatingAssignment = 100;
                } else if (t.itPlayCount + t.itSkipCount < 5) {
                    t.autoRatingAssignment = 0;
                } else if (t.itSkipCount == 0) {
                    t.autoRatingAssignment = 100;
                } else if (playskipratio < (overallPlaySkipration / 3.5)) {
                    t.autoRatingAssignment = 20;
                } else if (playskipratio <= overallPlaySkipration / 2.0) {
                    t.autoRatingAssignment = 40;
                } else {
                    t.autoRatingAssignment = 60;
                }
            }
        }
        private void CheckBox1_CheckedChanged(object sender, EventArgs e)
        {
            overwriteExistingRatings = CheckBox1.Checked;
        }
        private itLibTrack updateTrackInGlobalLib(ref itLibTrack trackData)
        {
            int i = 0;
            for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++) {
                // Equals decides which array slot matches; the suggestion goes into both the
                // underlying track data's Rating and the cached itRating.
                if (GlobalVars.iTunesLibraryTracks[i].Equals(trackData)) {
                    GlobalVars.iTunesLibraryTracks[i].itTrackData.Rating = trackData.autoRatingAssignment;
                    GlobalVars.iTunesLibraryTracks[i].itRating = trackData.autoRatingAssignment;
                    return GlobalVars.iTunesLibraryTracks[i];
                }
            }
            return null;
        }
        private void btn_AcceptSelectedRating_Click(object sender, EventArgs e)
        {
            // Copies the selection first because rows are replaced inside the loop.
            ListViewItem[] selectedItems = new ListViewItem[ListView1.SelectedItems.Count];
            ListView1.SelectedItems.CopyTo(selectedItems, 0);
            int i = 0;
            for (i = 0; i <= selectedItems.Length - 1; i++) {
                itLibTrack selectedTrack = (itLibTrack)selectedItems[i].Tag;
                itLibTrack updatedTrack = updateTrackInGlobalLib(ref selectedTrack);
                // Replacing the row at the same index redraws it with the new rating and icon.
                ListView1.Items[selectedItems[i].Index] = createAssignmentLine(ref updatedTrack);
            }
        }
        private void doActualRatingAssignments()
        {
            int i = 0;
            for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++) {
                // Unrated tracks always take their suggestion; rated ones only when every track is
                // listed and overwriting is allowed.
                if (GlobalVars.iTunesLibraryTracks[i].itRating == 0) {
                    updateTrackInGlobalLib(ref GlobalVars.iTunesLibraryTracks[i]);
                //we are allowed to ovewrite our existing ratings and we are checking every song
                } else if (hideTracksWithRatings == false & overwriteExistingRatings == true) {
                    updateTrackInGlobalLib(ref GlobalVars.iTunesLibraryTracks[i]);
                }
            }
        }
        private void btn_AcceptAll_Click(object sender, EventArgs e)
        {
            doActualRatingAssignments();
            // Refilling makes newly rated tracks disappear when hiding is on.
            this.populateListView();
        }
    }
}
