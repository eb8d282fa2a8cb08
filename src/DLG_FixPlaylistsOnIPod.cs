using System;
using System.Collections;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace metaIPod
{
	public partial class DLG_FixPlaylistsOnIPod
	{
		private delegate void playlistTransferStartedEventHandler();
		private event playlistTransferStartedEventHandler playlistTransferStarted;
		private delegate void playlistTransferFinishedEventHandler();
		private event playlistTransferFinishedEventHandler playlistTransferFinished;

		private void btnCancels_Click(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			this.Close();
		}

		private void OK_Button_Click(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.OK;
			this.Close();
		}

		// display all of the playlists that exist on the iPod, including ones which
		// already exist in iTunes
		private void refreshIpodPlaylistsListview()
		{
			ListView1.Items.Clear();

			if (ComboBox1.SelectedIndex == -1) {
				return;
			}

			PodObject pod = (PodObject)GlobalVars.iPodList[ComboBox1.SelectedIndex];
			ListViewItem lvi;
			int j;
			bool existsInBothApps;

			for (j = 0; j <= pod.podDatabase.playlistData.Length - 1; j++) {
				existsInBothApps = false;

				for (int k = 0; k <= GlobalVars.globalITLibraryPlaylists.Length - 1; k++) {
					// Matching is by exact, case-sensitive title. A playlist renamed on either
					// side counts as not present in iTunes.
					if ((pod.podDatabase.playlistData[j].title == GlobalVars.globalITLibraryPlaylists[k].playlistName)) {
						existsInBothApps = true;
						// This flag is only ever set to true here, never cleared. Once a title has
						// matched, it stays marked for the life of that PodObject, even after
						// later refreshes.
						pod.podDatabase.playlistData[j].b_isInItunes = true;
						break;
					}
				}

				if (existsInBothApps) {
					lvi = new ListViewItem(pod.podDatabase.playlistData[j].title, 0);
				} else {
					lvi = new ListViewItem(pod.podDatabase.playlistData[j].title, 1);
				}

				lvi.SubItems.Add(Conversions.ToString(pod.podDatabase.playlistData[j].trackIDs.Length));
				lvi.Tag = pod.podDatabase.playlistData[j];

				// When hiding is on, items are still built for every playlist but only unmatched
				// ones are added. So ListView1 may show fewer rows than the device holds.
				if (CheckBox1.Checked) {
					if (pod.podDatabase.playlistData[j].b_isInItunes == false) {
						this.ListView1.Items.Add(lvi);
					}
				} else {
					this.ListView1.Items.Add(lvi);
				}
			}
		}

		// display all of the playlists that exist in iTunes, including ones which
		// already exist on the ipod
		private void refreshItunesPlaylistsListview()
		{
			ListView2.Items.Clear();
			bool existsInBothApps;

			for (int j = 0; j <= GlobalVars.globalITLibraryPlaylists.Length - 1; j++) {
				existsInBothApps = false;

				for (int k = 0; k <= GlobalVars.iPodList.Count - 1; k++) {
					PodObject p = (PodObject)GlobalVars.iPodList[k];
					for (int i = 0; i <= p.podDatabase.playlistData.Length - 1; i++) {
						// This break leaves only the innermost loop. The remaining pods are still
						// scanned, which changes nothing once existsInBothApps is true.
						if (p.podDatabase.playlistData[i].title == GlobalVars.globalITLibraryPlaylists[j].playlistName) {
							existsInBothApps = true;
							break;
						}
					}
				}

				ListViewItem lvi;
				// Image 0 marks a playlist present in both places. Image 1 marks one found in only
				// one of them.
				if (existsInBothApps) {
					lvi = new ListViewItem(GlobalVars.globalITLibraryPlaylists[j].playlistName, 0);
				} else {
					lvi = new ListViewItem(GlobalVars.globalITLibraryPlaylists[j].playlistName, 1);
				}

				lvi.SubItems.Add(Conversions.ToString(GlobalVars.globalITLibraryPlaylists[j].trackCount));
				this.ListView2.Items.Add(lvi);
			}
		}

		private void DLG_FixPlaylistsOnIPod_Load(object sender, System.EventArgs e)
		{
			// Binding the data source can raise SelectedIndexChanged, which is what fills
			// ListView1 on load. Only the iTunes list is refreshed directly here.
			this.ComboBox1.DataSource = GlobalVars.iPodList;
			this.ComboBox1.DisplayMember = "getTitle";
			refreshItunesPlaylistsListview();
		}

		private void ToolStripMenuItem1_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i <= ListView1.Items.Count - 1; i++) {
				ListView1.Items[i].Checked = true;
			}
		}

		private void ToolStripMenuItem2_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i <= ListView1.Items.Count - 1; i++) {
				ListView1.Items[i].Checked = false;
			}
		}

		private void CheckAllToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i <= ListView1.SelectedItems.Count - 1; i++) {
				ListView1.SelectedItems[i].Checked = true;
			}
		}

		private void UncheckAllToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			for (int i = 0; i <= ListView1.SelectedItems.Count - 1; i++) {
				ListView1.SelectedItems[i].Checked = false;
			}
		}

		private void CheckBox1_CheckedChanged(object sender, System.EventArgs e)
		{
			refreshIpodPlaylistsListview();
		}

		private void ComboBox1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			refreshIpodPlaylistsListview();
		}

		/// <summary>
		/// Handler for when the playlist starts being transferred. Set the icon in the ListView
		/// </summary>
		private void playlistCopyStarted()
		{
			// These handlers are raised on the copy thread, so they re-enter themselves on the UI
			// thread. Invoke blocks the copy thread until the icon has been updated.
			if (this.InvokeRequired) {
				this.Invoke(new playlistTransferStartedEventHandler(playlistCopyStarted));
			} else {
				int i;
				for (i = 0; i <= ListView1.Items.Count - 1; i++) {
					// Rows are matched by the PodPlaylist stored in Tag. If the list was refreshed
					// or filtered during the copy and the row is gone, no icon changes.
					if (currentPlaylist.Equals(ListView1.Items[i].Tag)) {
						// Image 2 marks the playlist being copied. playlistCopyFinished switches
						// it to image 3.
						ListView1.Items[i].ImageIndex = 2;
						ListView1.Refresh();
						break;
					}
				}
			}
		}

		/// <summary>
		/// Handler for when the playlist is done being transferred. Reset the type in the ListView
		/// </summary>
		private void playlistCopyFinished()
		{
			if (this.InvokeRequired) {
				this.Invoke(new playlistTransferFinishedEventHandler(playlistCopyFinished));
			} else {
				for (int i = 0; i <= ListView1.Items.Count - 1; i++) {
					if (currentPlaylist.Equals(ListView1.Items[i].Tag)) {
						ListView1.Items[i].ImageIndex = 3;
						ListView1.Refresh();
						break;
					}
				}
			}
		}

		private PlaylistTransfer _playlistTransferrer;
		/// <summary>
		/// This is the "worker" class which actually copies the playlist from the iPod
		/// into iTunes
		/// </summary>
		private PlaylistTransfer playlistTransferrer
		{
			[DebuggerNonUserCode()]
			get { return _playlistTransferrer; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				PlaylistTransfer.StatusUpdateEventEventHandler value_StatusUpdateEvent = new PlaylistTransfer.StatusUpdateEventEventHandler(playlistTransferrer_StatusUpdateEvent);
				if (_playlistTransferrer != null) {
					_playlistTransferrer.StatusUpdateEvent -= value_StatusUpdateEvent;
				}
				_playlistTransferrer = value;
				if (_playlistTransferrer != null) {
					_playlistTransferrer.StatusUpdateEvent += value_StatusUpdateEvent;
				}
			}
		}

		private void playlistTransferrer_start_copy()
		{
			// Assigning through the property moves the StatusUpdateEvent subscription from any
			// previous transferrer to this new one.
			playlistTransferrer = new PlaylistTransfer();

			for (int i = 0; i <= arrayListOfChecks.Count - 1; i++) {
				currentPlaylist = (PodPlaylist)arrayListOfChecks[i];
				if (playlistTransferStarted != null) {
					playlistTransferStarted();
				}

				// dowork
				PodPlaylist playlistToCopy = (PodPlaylist)arrayListOfChecks[i];
				// copyPlaylist takes its arguments by ref and may replace the playlist. The next
				// statement therefore stores the returned instance back into the list.
				playlistTransferrer.copyPlaylist(ref playlistToCopy, ref currentPod);

				// update status of PodPlaylist
				arrayListOfChecks[i] = playlistToCopy;

				if (playlistTransferFinished != null) {
					playlistTransferFinished();
				}
			}
		}

		private PodPlaylist currentPlaylist;
		private ArrayList arrayListOfChecks;
		private PodObject currentPod;
		private void btn_CopyPlaylists_Click(object sender, System.EventArgs e)
		{
			if (ComboBox1.SelectedIndex == -1) {
				return;
			}

			// get all the checked items and call copyPlaylist for each
			arrayListOfChecks = new ArrayList();

			// Each Tag is the PodPlaylist set in refreshIpodPlaylistsListview, which is why the
			// copy thread can cast it back.
			for (int i = 0; i <= ListView1.CheckedItems.Count - 1; i++) {
				arrayListOfChecks.Add(ListView1.CheckedItems[i].Tag);
			}

			// get the pod which is selected from combobox1 and set it as the
			// "current pod" for the rest of this iteration of code
			currentPod = (PodObject)GlobalVars.iPodList[ComboBox1.SelectedIndex];

			// A new Thread is a foreground thread by default. The process stays alive until the
			// copy finishes, even if the dialog closes.
			System.Threading.Thread playlistTransferTH = new System.Threading.Thread(playlistTransferrer_start_copy);
			// Disabled before the copy starts, so a second click cannot start a second copy over
			// the same list; the last status update enables it again.
			btn_CopyPlaylists.Enabled = arrayListOfChecks.Count == 0;

			playlistTransferTH.Start();
		}

		private delegate void playlistTransferUpdateStatusDelegate();

		/// <summary>
		/// Handles the status updates that get sent from the PlaylistTransfer class.  In particular,
		/// it handles the total number of tracks, number of tracks currently being transferred,
		/// and the current playlist being transferred.  This information is used to set the values
		/// of a progress bar and label in a thread-safe way
		/// </summary>
		private void playlistTransferrer_StatusUpdateEvent()
		{
			// Status events arrive from the copy thread, and controls may only be touched on the
			// UI thread.
			if (this.InvokeRequired) {
				this.Invoke(new playlistTransferUpdateStatusDelegate(playlistTransferrer_StatusUpdateEvent));
			} else {
				if ((playlistTransferrer.finishedTransferring == false)) {
					// Maximum is set before Value because ProgressBar throws if Value falls
					// outside Minimum..Maximum.
					ProgressBar1.Maximum = playlistTransferrer.totalTracksToTransfer;
					ProgressBar1.Value = playlistTransferrer.currentTrackTransferring;
					this.Label3.Text = "Now Copying: " + playlistTransferrer.currentPlaylist;

					this.ProgressBar1.Visible = true;
					this.Label3.Visible = true;

					ProgressBar1.Refresh();
					this.Label3.Refresh();

					this.btn_CopyPlaylists.Enabled = false;
					this.btn_CopyPlaylists.Refresh();
				} else {
					this.ProgressBar1.Visible = false;
					this.Label3.Visible = false;

					// The button is re-enabled and the progress display hidden only once the
					// transferrer reports finishedTransferring.
					this.btn_CopyPlaylists.Enabled = true;
				}
			}
		}
	}
}
