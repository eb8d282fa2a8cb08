/*
 * Lists library tracks whose tags are not marked optimal and lets the user copy the iPod rating
 * and play count into the iTunes track data, either for one row or for every row. On load, the
 * detail labels are cleared and the list is filled from GlobalVars.iTunesLibraryTracks. Selecting
 * a row raises SelectedIndexChanged, which shows that track's iPod and iTunes values and
 * auto-picks the rating source. Each row's Tag holds its itLibTrack; the update and double-click
 * handlers read it back and rebuild the row through makeNewListItem so its columns stay current.
 */
namespace metaIPod
{
    using iTunesLib;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Runtime.CompilerServices;
    using System.Threading;
    using System.Windows.Forms;

    public partial class DLG_BetterMetaTags : Form
    {
        /// <summary>
        /// Number of library tracks whose b_metaTagsOptimal is false, as of the last call to
        /// updateBetterMetaTagsCount.
        /// </summary>
        public static int BetterMetaTagsCount = 0;

        /// <summary>
        /// Counts with the same flag that loadListView uses to pick rows, so the count matches the
        /// rows the dialog would list at that moment. An empty track array gives 0.
        /// </summary>
        public static void updateBetterMetaTagsCount()
        {
            int count = 0;
            int last = GlobalVars.iTunesLibraryTracks.Length - 1;
            for (int i = 0; i <= last; i++)
            {
                itLibTrack track = GlobalVars.iTunesLibraryTracks[i];
                if (!track.b_metaTagsOptimal)
                {
                    count++;
                }
            }
            BetterMetaTagsCount = count;
        }

        private void OK_Button_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// Blanks every value label, including the designer placeholder texts such as "Label7", so
        /// the detail panel shows nothing until a track is loaded.
        /// </summary>
        private void reset()
        {
            this.Label2.Text = "";
            this.Label3.Text = "";
            this.Label7.Text = "";
            this.Label9.Text = "";
            this.Label11.Text = "";
            this.Label12.Text = "";
            this.Label13.Text = "";
            this.Label14.Text = "";
        }

        private void Cancel_Button_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        /// <summary>
        /// Builds the "Tags to Improve" text, with a trailing separator left in place. For example,
        /// Stars 80 with Rating 0 and iPod plays 5 against iTunes plays 3 gives "Rating, Played
        /// Count, ". Returns "" when neither rule matches.
        /// </summary>
        private string needsUpdate(ref itLibTrack track)
        {
            string str = "";
            if ((track.podTrack.Stars > 0L) & (track.itTrackData.Rating == 0))
            {
                str = "Rating, ";
            }
            if (track.podTrack.playCount > track.itTrackData.PlayedCount)
            {
                str = str + "Played Count, ";
            }
            return str;
        }

        /// <summary>
        /// Subitems are added in the designer's column order: Title, Artist, Tags to Improve,
        /// Album. The Tag stores the track so that handlers can recover it from a row.
        /// </summary>
        private ListViewItem makeNewListItem(ref itLibTrack track)
        {
            ListViewItem item = new ListViewItem(track.itTrackData.Name);
            item.SubItems.Add(track.itTrackData.Artist);
            item.SubItems.Add(this.needsUpdate(ref track));
            item.SubItems.Add(track.itTrackData.Album);
            item.Tag = track;
            return item;
        }

        private void loadListView()
        {
            this.ListView1.Items.Clear();
            int last = GlobalVars.iTunesLibraryTracks.Length - 1;
            for (int i = 0; i <= last; i++)
            {
                itLibTrack track = GlobalVars.iTunesLibraryTracks[i];
                if (!track.b_metaTagsOptimal)
                {
                    this.ListView1.Items.Add(this.makeNewListItem(ref track));
                }
            }
            // Selecting the first row raises SelectedIndexChanged, which fills the detail panel
            // for it.
            if (this.ListView1.Items.Count > 0)
            {
                this.ListView1.Items[0].Selected = true;
            }
        }

        private void DLG_BetterMetaTags_Load(object sender, EventArgs e)
        {
            this.reset();
            this.loadListView();
        }

        /// <summary>
        /// Ratings are shown divided by 20, so a Stars value of 80 shows as "4", and a zero rating
        /// shows as blank.
        /// </summary>
        private void loadTrackInfo(ref itLibTrack track)
        {
            this.Label2.Text = track.podTrack.dateAdded.Date.ToString();
            this.Label3.Text = track.itTrackData.DateAdded.Date.ToString();
            if (track.podTrack.Stars != 0L)
            {
                this.Label7.Text = Conversions.ToString(track.podTrack.Stars / 20.0);
            }
            else
            {
                this.Label7.Text = "";
            }
            if (track.itTrackData.Rating != 0)
            {
                this.Label9.Text = Conversions.ToString(track.itTrackData.Rating / 20.0);
            }
            else
            {
                this.Label9.Text = "";
            }
            // This auto-picks the side with the higher rating. When the two are equal, neither
            // radio button is set, so the previous choice carries over. The play-count radio
            // buttons are not touched here.
            if (track.podTrack.Stars > track.itTrackData.Rating)
            {
                this.RadioButton1.Checked = true;
            }
            else if (track.podTrack.Stars < track.itTrackData.Rating)
            {
                this.RadioButton3.Checked = true;
            }
            this.Label11.Text = Conversions.ToString(track.podTrack.playCount);
            this.Label12.Text = Conversions.ToString(track.itTrackData.PlayedCount);
            this.Label13.Text = track.itTrackData.Name;
            this.Label14.Text = "by: " + track.itTrackData.Artist;
        }

        private void ListView1_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Resetting first means that a selection change with no row selected leaves the panel
            // blank.
            this.reset();
            if (this.ListView1.SelectedItems.Count > 0)
            {
                ListViewItem selected = this.ListView1.SelectedItems[0];
                itLibTrack track = (itLibTrack) selected.Tag;
                this.loadTrackInfo(ref track);
                // Stores the track back, because loadTrackInfo takes it by ref.
                selected.Tag = track;
            }
        }

        /// <summary>
        /// Requires a selected row. The replaced row is rebuilt, so its Tags to Improve column
        /// reflects the new values.
        /// </summary>
        private void updateSingleTrackRatingAndPlayCount()
        {
            int index = this.ListView1.SelectedItems[0].Index;
            itLibTrack track = (itLibTrack) this.ListView1.SelectedItems[0].Tag;
            track.b_metaTagsOptimal = true;
            if (this.RadioButton1.Checked)
            {
                track.itTrackData.Rating = (int) track.podTrack.Stars;
            }
            if (this.RadioButton5.Checked)
            {
                track.itTrackData.PlayedCount = track.podTrack.playCount;
            }
            this.ListView1.Items[index] = this.makeNewListItem(ref track);
            try
            {
                // This moves the selection to the next row. On the last row, index + 1 is out of
                // range: the exception is swallowed and that row is left deselected.
                if (index < this.ListView1.Items.Count)
                {
                    this.ListView1.Items[index].Selected = false;
                    this.ListView1.Items[checked (index + 1)].Selected = true;
                }
            }
            catch (Exception)
            {
            }
            // Returns focus to the list so keyboard navigation continues.
            this.ListView1.Focus();
        }

        private void Button1_Click(object sender, EventArgs e)
        {
            this.updateSingleTrackRatingAndPlayCount();
        }

        private void ListView1_DoubleClick(object sender, EventArgs e)
        {
            DLG_ViewTrackDetails details = My.MyProject.Forms.DLG_ViewTrackDetails;
            // This assumes a row is selected. Tag holds the itLibTrack set in makeNewListItem.
            itLibTrack selectedTrack = (itLibTrack) this.ListView1.SelectedItems[0].Tag;
            IITFileOrCDTrack track = selectedTrack.itTrackData;
            details.loadTrackInfo(ref track);
            selectedTrack.itTrackData = track;
            // On OK, the row is rebuilt from its Tag so the columns reflect any edits made in the
            // details dialog.
            if (My.MyProject.Forms.DLG_ViewTrackDetails.ShowDialog() == DialogResult.OK)
            {
                ListView.ListViewItemCollection items = this.ListView1.Items;
                int index = this.ListView1.SelectedItems[0].Index;
                itLibTrack editedTrack = (itLibTrack) this.ListView1.SelectedItems[0].Tag;
                ListViewItem item = this.makeNewListItem(ref editedTrack);
                items[index] = item;
            }
        }

        private void updateAllTracks()
        {
            // Maximum equals the row count, and Value is set to i + 1, so with 3 rows the bar
            // reaches 1, 2 and then 3. An empty list skips the loop and hides the bar again.
            this.ProgressBar1.Maximum = this.ListView1.Items.Count;
            this.ProgressBar1.Value = 0;
            this.ProgressBar1.Visible = true;
            int last = this.ListView1.Items.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                try
                {
                    itLibTrack track = (itLibTrack) this.ListView1.Items[i].Tag;
                    // With MultiSelect off, selecting row i deselects the others. Selecting it
                    // also runs loadTrackInfo, which re-picks RadioButton1 for this track, so the
                    // rating source is chosen per row.
                    this.ListView1.Items[i].Selected = true;
                    try
                    {
                        Thread.Sleep(150);
                    }
                    catch (Exception)
                    {
                    }
                    // The loop runs on the UI thread, so Refresh forces the newly selected row and
                    // detail panel to paint before the update is applied.
                    this.Refresh();
                    if (this.RadioButton1.Checked)
                    {
                        track.itTrackData.Rating = (int) track.podTrack.Stars;
                    }
                    if (this.RadioButton5.Checked)
                    {
                        track.itTrackData.PlayedCount = track.podTrack.playCount;
                    }
                    // Flagged only once the library took the values, so a track that failed
                    // stays listed and counted.
                    track.b_metaTagsOptimal = true;
                    // This is i, because row i is now the only selected row.
                    int index = this.ListView1.SelectedItems[0].Index;
                    this.ListView1.Items[index] = this.makeNewListItem(ref track);
                    // A row that throws is skipped without advancing the bar, and the loop goes on
                    // to the next row.
                    this.ProgressBar1.Value = i + 1;
                    this.ProgressBar1.Refresh();
                }
                catch (Exception)
                {
                }
            }
            this.ProgressBar1.Visible = false;
        }

        private void btn_updateAll_Click(object sender, EventArgs e)
        {
            this.updateAllTracks();
        }
    }
}
