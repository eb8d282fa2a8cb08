/*
 * Lets the user find and remove duplicate tracks in the shared GlobalVars.iTunesLibraryTracks
 * array. prepareDuplicateArrayList groups tracks whose title, artist, album and file extension
 * match. The two list loaders then show each group's members, and the auto-check loader ticks all
 * but the best-ranked one. "Delete checked tracks" only queues the ticked tracks in tracksToDelete
 * and reloads the list without them. The files and iTunes entries are deleted only when OK is
 * pressed. Every ListViewItem carries its itLibTrack in Tag, which is how ticks and double-clicks
 * get back to the track.
 */
#pragma warning disable 108,109

#region Using Directives

using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using PodPhone;
using System.Diagnostics;
using System.Windows.Forms;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Text;
using iTunesLib;
using System.IO;
using System.Runtime.CompilerServices;
#endregion


namespace metaIPod
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public class DLG_FixDuplicateTracks : Form
    {
        private System.ComponentModel.IContainer components = null;
        internal TableLayoutPanel TableLayoutPanel1;
        internal Button OK_Button;
        internal Button Cancel_Button;
        internal ListView ListView1;
        internal ColumnHeader ColumnHeader1;
        internal ColumnHeader ColumnHeader2;
        internal ColumnHeader ColumnHeader3;
        internal ColumnHeader ColumnHeader4;
        internal Label Label1;
        internal Button btn_guessTracksToDelete;
        internal Button Button2;
        internal CheckBox CheckBox1;
        /// <summary>
        /// Header from the previous column click, compared with the next click to decide whether to
        /// flip the order or start over ascending; it is null until the first click.
        /// </summary>
        private ColumnHeader lastSortedColumn;
        private SortOrder ListViewSortOrder;

        /// <summary>
        /// The Load handler fills the list, so the library is read when the dialog is shown, not
        /// when it is constructed.
        /// </summary>
        public DLG_FixDuplicateTracks()
        {
            this.Load += new EventHandler(DLG_FixDuplicateTracks_Load);
            InitializeComponent();
        }

        [DebuggerNonUserCode]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// Layout for the dialog. OK runs the deletion handler and Cancel also carries
        /// DialogResult.Cancel. CheckBox1 starts ticked, so by default files are deleted along with
        /// library entries.
        /// </summary>
        [DebuggerStepThrough]
        private void InitializeComponent()
        {
            this.TableLayoutPanel1 = new TableLayoutPanel();
            this.OK_Button = new Button();
            this.Cancel_Button = new Button();
            this.ListView1 = new ListView();
            this.ColumnHeader1 = new ColumnHeader();
            this.ColumnHeader2 = new ColumnHeader();
            this.ColumnHeader3 = new ColumnHeader();
            this.ColumnHeader4 = new ColumnHeader();
            this.Label1 = new Label();
            this.btn_guessTracksToDelete = new Button();
            this.Button2 = new Button();
            this.CheckBox1 = new CheckBox();
            this.TableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            this.TableLayoutPanel1.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.TableLayoutPanel1.ColumnCount = 2;
            this.TableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            this.TableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            this.TableLayoutPanel1.Controls.Add(this.OK_Button, 0, 0);
            this.TableLayoutPanel1.Controls.Add(this.Cancel_Button, 1, 0);
            this.TableLayoutPanel1.Location = new Point(279, 259);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            this.TableLayoutPanel1.RowCount = 1;
            this.TableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
            this.TableLayoutPanel1.Size = new Size(146, 29);
            this.TableLayoutPanel1.TabIndex = 0;
            // 
            // OK_Button
            // 
            this.OK_Button.Anchor = AnchorStyles.None;
            this.OK_Button.Location = new Point(3, 3);
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Size = new Size(67, 23);
            this.OK_Button.TabIndex = 0;
            this.OK_Button.Text = "OK";
            this.OK_Button.Click += new EventHandler(this.btn_deleteChecked_Click);
            // 
            // Cancel_Button
            // 
            this.Cancel_Button.Anchor = AnchorStyles.None;
            this.Cancel_Button.DialogResult = DialogResult.Cancel;
            this.Cancel_Button.Location = new Point(76, 3);
            this.Cancel_Button.Name = "Cancel_Button";
            this.Cancel_Button.Size = new Size(67, 23);
            this.Cancel_Button.TabIndex = 1;
            this.Cancel_Button.Text = "Cancel";
            this.Cancel_Button.Click += new EventHandler(this.Cancel_Button_Click);
            // 
            // ListView1
            // 
            this.ListView1.CheckBoxes = true;
            this.ListView1.Columns.AddRange(new ColumnHeader[] {
                this.ColumnHeader1,
                this.ColumnHeader2,
                this.ColumnHeader3,
                this.ColumnHeader4});
            this.ListView1.FullRowSelect = true;
            this.ListView1.Location = new Point(12, 36);
            this.ListView1.MultiSelect = false;
            this.ListView1.Name = "ListView1";
            this.ListView1.Size = new Size(412, 188);
            this.ListView1.TabIndex = 1;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = View.Details;
            this.ListView1.ItemActivate += new EventHandler(this.ListView1_ItemActivate);
            this.ListView1.ColumnClick += new ColumnClickEventHandler(this.ListView1_ColumnClick);
            // 
            // ColumnHeader1
            // 
            this.ColumnHeader1.Text = "Title";
            this.ColumnHeader1.Width = 108;
            // 
            // ColumnHeader2
            // 
            this.ColumnHeader2.Text = "Artist";
            this.ColumnHeader2.Width = 128;
            // 
            // ColumnHeader3
            // 
            this.ColumnHeader3.Text = "Album";
            this.ColumnHeader3.Width = 111;
            // 
            // ColumnHeader4
            // 
            this.ColumnHeader4.Text = "Rating";
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Location = new Point(13, 15);
            this.Label1.Name = "Label1";
            this.Label1.Size = new Size(407, 13);
            this.Label1.TabIndex = 2;
            this.Label1.Text = "Place a check next to the item(s) you want to delete.  Double-click a track for details.";
            // 
            // btn_guessTracksToDelete
            // 
            this.btn_guessTracksToDelete.Location = new Point(16, 231);
            this.btn_guessTracksToDelete.Name = "btn_guessTracksToDelete";
            this.btn_guessTracksToDelete.Size = new Size(162, 23);
            this.btn_guessTracksToDelete.TabIndex = 3;
            this.btn_guessTracksToDelete.Text = "Auto-suggest tracks to delete";
            this.btn_guessTracksToDelete.UseVisualStyleBackColor = true;
            this.btn_guessTracksToDelete.Click += new EventHandler(this.btn_guessTracksToDelete_Click);
            // 
            // Button2
            // 
            this.Button2.Location = new Point(184, 231);
            this.Button2.Name = "Button2";
            this.Button2.Size = new Size(131, 23);
            this.Button2.TabIndex = 4;
            this.Button2.Text = "Delete checked tracks";
            this.Button2.UseVisualStyleBackColor = true;
            this.Button2.Click += new EventHandler(this.Button2_Click);
            // 
            // CheckBox1
            // 
            this.CheckBox1.AutoSize = true;
            this.CheckBox1.Checked = true;
            this.CheckBox1.CheckState = CheckState.Checked;
            this.CheckBox1.Location = new Point(8, 266);
            this.CheckBox1.Name = "CheckBox1";
            this.CheckBox1.Size = new Size(265, 17);
            this.CheckBox1.TabIndex = 5;
            this.CheckBox1.Text = "Upon delete of iTunes data, also delete track's file.";
            this.CheckBox1.UseVisualStyleBackColor = true;
            // 
            // DLG_FixDuplicateTracks
            // 
            this.AcceptButton = this.OK_Button;
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.Cancel_Button;
            this.ClientSize = new Size(437, 300);
            this.Controls.Add(this.CheckBox1);
            this.Controls.Add(this.Button2);
            this.Controls.Add(this.btn_guessTracksToDelete);
            this.Controls.Add(this.Label1);
            this.Controls.Add(this.ListView1);
            this.Controls.Add(this.TableLayoutPanel1);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DLG_FixDuplicateTracks";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Fix Duplicate Tracks";
            this.TableLayoutPanel1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        /// <summary>
        /// Number of tracks in duplicate groups as of the last updateDuplicateTrackCount call;
        /// deletions in this dialog do not change it.
        /// </summary>
        public static int DuplicateTrackCount = 0;
       
        /// <summary>
        /// Rebuilds the groups and counts every member, including the one that would be kept, so a
        /// group of three adds 3. Group members get b_hasDuplicate set, and tracks outside any
        /// group keep whatever value they had.
        /// </summary>
        public static void updateDuplicateTrackCount()
        {
            ArrayList prepDuplicateArrayList = prepareDuplicateArrayList();
            int newDuplicateTrackCount = 0;
            for (int i = 0; i < prepDuplicateArrayList.Count; i++)
            {
                ArrayList arr = (ArrayList)prepDuplicateArrayList[i];
                for (int j = 0; j < arr.Count; j++)
                {
                    itLibTrack itLT = (itLibTrack)arr[j];
                    itLT.b_hasDuplicate = true;
                    newDuplicateTrackCount = newDuplicateTrackCount + 1;
                }
            }
            DuplicateTrackCount = newDuplicateTrackCount;
        }
        /// <summary>
        /// Tracks queued by "Delete checked tracks". The list loaders hide them and OK deletes
        /// them; the queue lasts as long as this dialog instance.
        /// </summary>
        ArrayList tracksToDelete = new ArrayList();
        
        
        /// <summary>
        /// Drops the null slots left by deletion and rebuilds the global array at its new length,
        /// keeping the order and clearing b_hasDuplicate on every remaining track. For example, a
        /// library of 5 with 2 deleted becomes a 3-element array. prepareDuplicateArrayList reads
        /// fields of every slot, so later scans rely on this compaction.
        /// </summary>
        private void refreshLibraryArr()
        {
            ArrayList foundTracks = new ArrayList();
            for (int i = 0; i < GlobalVars.iTunesLibraryTracks.Length; i++)
            {
                itLibTrack localITLT = GlobalVars.iTunesLibraryTracks[i];
                if (localITLT != null)
                {
                    localITLT.b_hasDuplicate = false;
                    foundTracks.Add(localITLT);
                }
            }
            itLibTrack[] itLT = new itLibTrack[foundTracks.Count];
            for (int j = 0; j < foundTracks.Count; j++)
            {
                itLT[j] = (itLibTrack)foundTracks[j];
            }
            GlobalVars.iTunesLibraryTracks = itLT;
        }
        
        
        /// <summary>
        /// For each queued track, a full scan finds every slot holding an equal track. The file is
        /// deleted first, then the iTunes entry, and then the slot is nulled so that
        /// refreshLibraryArr can remove it.
        /// </summary>
        private void deleteCheckedITLTrack()
        {
            for (int j = 0; j < this.tracksToDelete.Count; j++)
            {
                var itLT = (itLibTrack)this.tracksToDelete[j];
                for (int i = 0; i < GlobalVars.iTunesLibraryTracks.Length; i++)
                {
                    if (itLT.Equals(GlobalVars.iTunesLibraryTracks[i]))
                    {
                        if (CheckBox1.Checked)
                        {
                            // A file that cannot be deleted, for example one already missing, is
                            // passed over silently, and the library entry is still removed.
                            try
                            {
                                File.Delete(itLT.itTrackLocation);
                            }
                            catch (Exception)
                            {
                            }
                        }
                        itLT.itTrackData.Delete();
                        GlobalVars.iTunesLibraryTracks[i] = null;
                    }
                }
            }
            refreshLibraryArr();
        }
        
        #pragma warning disable 1591
        /// <summary>
        /// Only tracksToDelete is processed before the dialog closes with OK. Rows that are ticked
        /// but were never queued with "Delete checked tracks" are left alone.
        /// </summary>
        private void btn_deleteChecked_Click(object sender, EventArgs e)
        {
            this.deleteCheckedITLTrack();
            base.DialogResult = DialogResult.OK;
            this.Close();
        }
        #pragma warning restore 1591

        
        private void Cancel_Button_Click(object sender, EventArgs e)
        {
            base.DialogResult = DialogResult.Cancel;
            this.Close();
        }
        
        
        /// <summary>
        /// Clicking the same header again flips between ascending and descending; a new header, or
        /// the first click, sorts ascending.
        /// </summary>
        private void ListView1_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            int columnNum = e.Column;
            ColumnHeader thisCol = (ColumnHeader)this.ListView1.Columns[columnNum];
            if (this.lastSortedColumn == null)
            {
                this.ListViewSortOrder = SortOrder.Ascending;
            }
            else if (thisCol.Equals(this.lastSortedColumn))
            {
                if (this.ListViewSortOrder == SortOrder.Ascending)
                {
                    this.ListViewSortOrder = SortOrder.Descending;
                }
                else
                {
                    this.ListViewSortOrder = SortOrder.Ascending;
                }
            }
            else
            {
                this.ListViewSortOrder = SortOrder.Ascending;
            }
            this.lastSortedColumn = thisCol;
            ListView1.ListViewItemSorter = new ListViewComparer(columnNum, this.ListViewSortOrder);
            this.ListView1.Sort();
            // Clearing the sorter after sorting keeps later Items.Add calls in insertion order
            // instead of re-sorting as each item is added.
            ListView1.ListViewItemSorter = null;
        }
        
        /// <summary>
        /// Builds one row with title, artist, album and star rating, and puts the track itself in
        /// Tag for the check and double-click handlers.
        /// </summary>
        private ListViewItem iTunesLibraryTrackToAdd(ref itLibTrack itLTin)
        {
            var _ItemToReturn = new ListViewItem(itLTin.itTrackData.Name);
            _ItemToReturn.SubItems.Add(itLTin.itTrackData.Artist);
            _ItemToReturn.SubItems.Add(itLTin.itTrackData.Album);
            // iTunes stores ratings on a 0 to 100 scale, so 60 shows as 3 and 50 as 2.5.
            _ItemToReturn.SubItems.Add(Conversions.ToString(itLTin.itTrackData.Rating / 20.0));
            _ItemToReturn.Tag = itLTin;
            return _ItemToReturn;
        }
        
        
        /// <summary>
        /// Used by Load and by the queue button: groups are rebuilt from the current global array
        /// and shown with no ticks.
        /// </summary>
        private void loadDuplicatesForTrackAutoFix()
        {
            ArrayList arr = prepareDuplicateArrayList();
            loadTracksFromArraysAutoDelete(ref arr);
        }
        private void DLG_FixDuplicateTracks_Load(object sender, EventArgs e)
        {
            loadDuplicatesForTrackAutoFix();
        }
        /// <summary>
        /// Double-click or Enter opens a non-modal details window for the selected track.
        /// </summary>
        private void ListView1_ItemActivate(object sender, EventArgs e)
        {
            try
            {
                // With no selection this indexing throws, and the empty catch turns that into
                // doing nothing.
                var selectedTrack = (itLibTrack)ListView1.SelectedItems[0].Tag;
                if (selectedTrack.itTrackData != null)
                {
                    var trackDetailsDialog = new DLG_ViewTrackDetails();
                    IITFileOrCDTrack trackData = selectedTrack.itTrackData;
                    trackDetailsDialog.loadTrackInfo(ref trackData);
                    // loadTrackInfo takes the track by ref, so whatever it leaves there is stored
                    // back on the itLibTrack.
                    selectedTrack.itTrackData = trackData;
                    trackDetailsDialog.Show();
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// True only when both titles are non-empty and title, artist, album and the file extension
        /// are equal; a track with no location has no extension. The comparisons are
        /// case-sensitive.
        /// </summary>
        private static bool metaTagsMatch(ref itLibTrack first, ref itLibTrack second)
        {
            // Beyond the summary's rules, the first track's b_hasLocation must also be true; the
            // second track's flag is not checked. CompareString with false compares ordinally and
            // treats null as equal to "". So "Song" and "song" differ, while a null second title
            // counts as empty.
            if (first.b_hasLocation == true & !(Operators.CompareString(first.metaTitle, "", false) == 0) &
                first.metaTitle != null & !(Operators.CompareString(second.metaTitle, "", false) == 0) &
                Operators.CompareString(first.metaTitle, second.metaTitle, false) == 0 &
                Operators.CompareString(first.metaArtist, second.metaArtist, false) == 0 &
                Operators.CompareString(first.metaAlbum, second.metaAlbum, false) == 0 &&
                Operators.CompareString(Path.GetExtension(first.itTrackLocation), Path.GetExtension(second.itTrackLocation), false)==0)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// True when the first track ranks below the second: it has no file and the second does.
        /// Failing that (both or neither have a file), its rating is lower. Failing that (equal
        /// ratings), its play count is lower.
        /// </summary>
        private bool ifLesserTrack(ref itLibTrack first, ref itLibTrack second)
        {
            // This reads the iTunes object's Location rather than b_hasLocation. Ratings 60 and 60
            // with play counts 2 and 5 make the first track lesser, while equal ratings and equal
            // counts return false in both directions.
            if ((first.itTrackData.Location == null) != (second.itTrackData.Location == null))
            {
                return first.itTrackData.Location == null;
            }
            if (first.itTrackData.Rating != second.itTrackData.Rating)
            {
                return first.itTrackData.Rating < second.itTrackData.Rating;
            }
            else if (first.itTrackData.PlayedCount < second.itTrackData.PlayedCount)
            {
                return true;
            }
            return false;
        }
        private bool ifDuplicateIsOfDeletedTrack(ref itLibTrack track)
        {
            for (int i = 0; i < this.tracksToDelete.Count; i++)
            {
                itLibTrack queuedTrack = (itLibTrack)this.tracksToDelete[i];
                if (track.Equals(queuedTrack))
                {
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Lists each group in order, minus queued tracks, with all rows unchecked and nothing
        /// separating the groups. A group reduced to one visible track still shows that track.
        /// </summary>
        private void loadTracksFromArraysAutoDelete(ref ArrayList arrIn)
        {
            this.ListView1.Items.Clear();
            for (int i = 0; i < arrIn.Count; i++)
            {
                var arr = (ArrayList)arrIn[i];
                for (int j = 0; j < arr.Count; j++)
                {
                    itLibTrack itLTT = (itLibTrack)arr[j];

                    if (!ifDuplicateIsOfDeletedTrack(ref itLTT))
                    {
                        var _itemToAdd = iTunesLibraryTrackToAdd(ref itLTT);
                        ListView1.Items.Add(_itemToAdd);
                    }
                }
            }
        }
        /// <summary>
        /// Ranks each group first, then lists it with every shown member ticked except the keeper.
        /// </summary>
        private void loadTracksFromArraysAutoCheck(ref ArrayList arrIn)
        {
            ListView1.Items.Clear();
            for (int i = 0; i < arrIn.Count; i++)
            {
                ArrayList arr = (ArrayList)arrIn[i];
                // The keeper starts as the first member and is replaced whenever it ranks below a
                // candidate, so ties keep the earlier track. Ratings 40, 80, 80 with equal play
                // counts pick index 1.
                int keeperIndex = 0;
                for (int j = 1; j < arr.Count; j++)
                {
                    var currentBest = (itLibTrack)arr[keeperIndex];
                    var candidate = (itLibTrack)arr[j];
                    bool candidateRanksHigher = ifLesserTrack(ref currentBest, ref candidate);
                    if (candidateRanksHigher)
                    {
                        keeperIndex = j;
                    }
                }
                for (int j = 0; j < arr.Count; j++)
                {
                    var itLTT = (itLibTrack)arr[j];
                    // Tracks already queued for deletion stay hidden, as in the plain list.
                    if (ifDuplicateIsOfDeletedTrack(ref itLTT))
                    {
                        continue;
                    }
                    ListViewItem _itemToAdd = iTunesLibraryTrackToAdd(ref itLTT);
                    // If the keeper is itself queued, it was skipped above, so every shown member
                    // of its group ends up ticked.
                    if (keeperIndex != j)
                    {
                        _itemToAdd.Checked = true;
                    }

                    ListView1.Items.Add(_itemToAdd);
                }
            }
        }
        /// <summary>
        /// Greedy grouping: each track not yet claimed starts a group, then collects and claims
        /// every later track that matches it. Only groups with at least one match are returned, so
        /// a result of [[A,B],[C,D,E]] covers five tracks. The cost grows with the square of the
        /// library size.
        /// </summary>
        public static ArrayList prepareDuplicateArrayList()
        {
            // Marks tracks already placed in an earlier group so that they do not start a group of
            // their own.
            bool[] arrTrackArrDuplicateTracksAreIn = new bool[GlobalVars.iTunesLibraryTracks.Length];
            ArrayList possibleDuplicateTracks = new ArrayList();
            for (int i = 0; i < GlobalVars.iTunesLibraryTracks.Length; i++)
            {
                if (!arrTrackArrDuplicateTracksAreIn[i])
                {
                    var arrDuplicate = new ArrayList();
                    arrDuplicate.Add(GlobalVars.iTunesLibraryTracks[i]);
                    bool addToArr = false;
                    for (int j = i + 1; j < GlobalVars.iTunesLibraryTracks.Length; j++)
                    {
                        if (metaTagsMatch(ref GlobalVars.iTunesLibraryTracks[i], ref GlobalVars.iTunesLibraryTracks[j]))
                        {
                            addToArr = true;
                            arrDuplicate.Add(GlobalVars.iTunesLibraryTracks[j]);
                            arrTrackArrDuplicateTracksAreIn[j] = true;
                        }
                    }
                    if (addToArr)
                    {
                        possibleDuplicateTracks.Add(arrDuplicate);
                    }
                }
            }
            return possibleDuplicateTracks;
        }

        /// <summary>
        /// Replaces the current rows with auto-ticked ones; nothing is queued until "Delete checked
        /// tracks" is pressed.
        /// </summary>
        private void btn_guessTracksToDelete_Click(object sender, EventArgs e)
        {
            var arr = prepareDuplicateArrayList();
            loadTracksFromArraysAutoCheck(ref arr);
        }
        /// <summary>
        /// Queues the ticked tracks and reloads the list, so they disappear from view while staying
        /// in the library until OK. The reload also drops ticks on the remaining rows.
        /// </summary>
        private void Button2_Click(object sender, EventArgs e)
        {
            for (int i = 0; i < this.ListView1.CheckedItems.Count; i++)
            {
                this.tracksToDelete.Add(this.ListView1.CheckedItems[i].Tag);
            }

            loadDuplicatesForTrackAutoFix();
        }
    }
}
