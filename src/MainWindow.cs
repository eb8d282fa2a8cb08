/*
 * Main window of a desktop tool that compares an iTunes library, connected devices and chosen
 * folders, then opens dialogs that fix what it finds. On load it creates the device finders and
 * the track loader, loads library tracks, adds the user's music folder and lists every data
 * source. Start Analyzing runs dataThreadHandler on a worker thread. That thread stores counts in
 * GlobalVars and in static fields of the dialog classes, and raises private events. The four
 * delegate_ handlers re-invoke themselves on the UI thread before they touch controls. When
 * analysis completes, basicAnalysis matches device tracks to library tracks on the UI thread. A
 * second worker may then scan folders, and the fix buttons are enabled.
 */
using Microsoft. VisualBasic.CompilerServices; 
using System;
using System.Collections;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;
using TagLib;

namespace metaIPod
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public class MainWindow : Form
    {
        
        #region " Windows Form Designer generated code "

        public MainWindow()
        {
            // These handlers are attached before InitializeComponent, and the events are raised
            // later from worker threads. Each target either checks InvokeRequired itself or is
            // only raised from the UI thread.
            Load += new System.EventHandler(MainWindow_Load);
            updateStatusBar += new MainWindow.updateStatusBarEventHandler(delegate_updateStatusBar);
            analysisComplete += new MainWindow.analysisCompleteEventHandler(delegate_analysisComplete);
            folderScanComplete += new MainWindow.folderScanCompleteEventHandler(delegate_folderScanComplete);
            updateLablesFromEvent += new MainWindow.updateLablesFromEventEventHandler(delegate_updateLablesFromEvent);
            FormClosing +=new FormClosingEventHandler(MainWindow_FormClosing);


            // A placeholder device object that updateDisplayFromSelectedTreeNode compares against;
            // it is replaced by the first device shown.
            lastShownPodObject = new PodObject();
            InitializeComponent();
        }

        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // base.Dispose sits in finally, so the form's own window resources are released even
            // if disposing the designer components throws.
            try
            {
                if (disposing)
                {
                    // components stays null if InitializeComponent never ran, so the check avoids
                    // a null dereference during disposal.
                    if (components != null)
                    {
                        components.Dispose();
                    }
                }
            }
            finally
            {
                // Runs whether or not the component disposal above threw an exception.
                base.Dispose(disposing);
            }
        }
        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainWindow));
            this.TabControl1 = new System.Windows.Forms.TabControl();
            this.TabPage1 = new System.Windows.Forms.TabPage();

            this.Label3 = new System.Windows.Forms.Label();
            this.btn_autoAssignRatings = new System.Windows.Forms.Button();
            this.btn_CancelFolderScan = new System.Windows.Forms.Button();
            this.lbl_statusAnalyzingText = new System.Windows.Forms.Label();

            this.btn_FixPlaylistsOnlyOnIPod = new System.Windows.Forms.Button();
            this.Label2 = new System.Windows.Forms.Label();
            this.btn_FixTracksWithoutArt = new System.Windows.Forms.Button();

            this.btn_FixOnlyOnIPodTracks = new System.Windows.Forms.Button();
            this.btn_FixLostTracks = new System.Windows.Forms.Button();
            this.btn_FixDuplicateTracks = new System.Windows.Forms.Button();
            this.btn_FixBetterMetaTags = new System.Windows.Forms.Button();
            this.btn_FixMismatchMetadata = new System.Windows.Forms.Button();
            this.btn_FixNoLocationTracks = new System.Windows.Forms.Button();

            this.Label25 = new System.Windows.Forms.Label();
            this.ProgressBar1 = new System.Windows.Forms.ProgressBar();
            this.Label23 = new System.Windows.Forms.Label();
            this.btn_StartAnalyzing = new System.Windows.Forms.Button();
            this.Label22 = new System.Windows.Forms.Label();
            this.Label18 = new System.Windows.Forms.Label();
            this.Label17 = new System.Windows.Forms.Label();
            this.Label15 = new System.Windows.Forms.Label();
            this.Label13 = new System.Windows.Forms.Label();
            this.Label10 = new System.Windows.Forms.Label();
            this.Label9 = new System.Windows.Forms.Label();
            this.Label7 = new System.Windows.Forms.Label();
            this.btn_AddFolder = new System.Windows.Forms.Button();
            this.Label6 = new System.Windows.Forms.Label();

            this.lv_connectedIPods = new System.Windows.Forms.ListView();
            this.col_name = new System.Windows.Forms.ColumnHeader();
            this.col_Tracks = new System.Windows.Forms.ColumnHeader();
            this.ContextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.RemoveFolderSourceToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.imgList_Sources = new System.Windows.Forms.ImageList(this.components);
            this.tab_TrackTransfer = new System.Windows.Forms.TabPage();
            this.ComboBox2 = new System.Windows.Forms.ComboBox();
            this.Label5 = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.searchText = new System.Windows.Forms.TextBox();
            this.ListView1 = new System.Windows.Forms.ListView();
            this.col_title = new System.Windows.Forms.ColumnHeader();
            this.col_artist = new System.Windows.Forms.ColumnHeader();
            this.col_album = new System.Windows.Forms.ColumnHeader();
            this.col_rating = new System.Windows.Forms.ColumnHeader();
            this.col_genre = new System.Windows.Forms.ColumnHeader();
            this.col_playcount = new System.Windows.Forms.ColumnHeader();
            this.MenuStrip1 = new System.Windows.Forms.MenuStrip();
            this.FileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ExitToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.EditToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.PreferencesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.HelpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.AboutToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
            this.fbd_AddFolder = new System.Windows.Forms.FolderBrowserDialog();
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);

            this.TabControl1.SuspendLayout();
            this.TabPage1.SuspendLayout();
            this.ContextMenuStrip1.SuspendLayout();
            this.tab_TrackTransfer.SuspendLayout();
            this.MenuStrip1.SuspendLayout();
            this.SuspendLayout();

            //
            //TabControl1
            //
            this.TabControl1.Controls.Add(this.TabPage1);
            this.TabControl1.Controls.Add(this.tab_TrackTransfer);
            this.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TabControl1.Location = new System.Drawing.Point(0, 24);
            this.TabControl1.Name = "TabControl1";
            this.TabControl1.SelectedIndex = 0;
            this.TabControl1.Size = new System.Drawing.Size(616, 406);
            this.TabControl1.TabIndex = 0;
            //
            //TabPage1
            //

            this.TabPage1.Controls.Add(this.Label3);
            this.TabPage1.Controls.Add(this.btn_autoAssignRatings);
            this.TabPage1.Controls.Add(this.btn_CancelFolderScan);
            this.TabPage1.Controls.Add(this.lbl_statusAnalyzingText);


            this.TabPage1.Controls.Add(this.btn_FixPlaylistsOnlyOnIPod);
            this.TabPage1.Controls.Add(this.Label2);
            this.TabPage1.Controls.Add(this.btn_FixTracksWithoutArt);
            this.TabPage1.Controls.Add(this.btn_FixOnlyOnIPodTracks);
            this.TabPage1.Controls.Add(this.btn_FixLostTracks);
            this.TabPage1.Controls.Add(this.btn_FixDuplicateTracks);
            this.TabPage1.Controls.Add(this.btn_FixBetterMetaTags);
            this.TabPage1.Controls.Add(this.btn_FixMismatchMetadata);
            this.TabPage1.Controls.Add(this.btn_FixNoLocationTracks);

            this.TabPage1.Controls.Add(this.Label25);
            this.TabPage1.Controls.Add(this.ProgressBar1);
            this.TabPage1.Controls.Add(this.Label23);
            this.TabPage1.Controls.Add(this.btn_StartAnalyzing);
            this.TabPage1.Controls.Add(this.Label22);
            this.TabPage1.Controls.Add(this.Label18);
            this.TabPage1.Controls.Add(this.Label17);
            this.TabPage1.Controls.Add(this.Label15);
            this.TabPage1.Controls.Add(this.Label13);
            this.TabPage1.Controls.Add(this.Label10);
            this.TabPage1.Controls.Add(this.Label9);
            this.TabPage1.Controls.Add(this.Label7);
            this.TabPage1.Controls.Add(this.btn_AddFolder);
            this.TabPage1.Controls.Add(this.Label6);
            this.TabPage1.Controls.Add(this.lv_connectedIPods);
            this.TabPage1.Location = new System.Drawing.Point(4, 22);
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage1.Size = new System.Drawing.Size(608, 380);
            this.TabPage1.TabIndex = 0;
            this.TabPage1.Text = "Overview";
            this.TabPage1.ToolTipText = "Search the folders on your computer for tracks that are not in iTunes, then add, " +
                "delete or ignor them.";
            this.TabPage1.UseVisualStyleBackColor = true;

            //
            //Label3
            //

            this.Label3.ForeColor = System.Drawing.Color.Red;
            this.Label3.Location = new System.Drawing.Point(505, 117);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(66, 13);
            this.Label3.TabIndex = 68;
            this.Label3.Text = "Label3";
            this.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            ToolTip1.SetToolTip(this.Label3, (string)"These are tracks in iTunes which have \"!\" next to them.  " + "\r\nThis happens because the file has been moved or deleted.");

            //
            //btn_autoAssignRatings
            //


            this.btn_autoAssignRatings.Enabled = false;

            this.btn_autoAssignRatings.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_autoAssignRatings.Image = global::metaIPod.My.Resources.Resources.autoAssignRatings2;
            this.btn_autoAssignRatings.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_autoAssignRatings.Location = new System.Drawing.Point(505, 43);
            this.btn_autoAssignRatings.Name = "btn_autoAssignRatings";
            this.btn_autoAssignRatings.Size = new System.Drawing.Size(66, 74);
            this.btn_autoAssignRatings.TabIndex = 67;
            this.btn_autoAssignRatings.Text = "Auto Ratings";
            this.btn_autoAssignRatings.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_autoAssignRatings, resources.GetString("btn_autoAssignRatings.ToolTip"));
            this.btn_autoAssignRatings.UseVisualStyleBackColor = true;
            this.btn_autoAssignRatings.Click += new System.EventHandler(this.btn_autoAssignRatings_Click);
            //
            //btn_CancelFolderScan
            //

            this.btn_CancelFolderScan.Location = new System.Drawing.Point(524, 323);
            this.btn_CancelFolderScan.Name = "btn_CancelFolderScan";
            this.btn_CancelFolderScan.Size = new System.Drawing.Size(75, 24);
            this.btn_CancelFolderScan.TabIndex = 66;
            this.btn_CancelFolderScan.Text = "Cancel";

            this.btn_CancelFolderScan.UseVisualStyleBackColor = true;
            this.btn_CancelFolderScan.Visible = false;
            this.btn_CancelFolderScan.Click += new System.EventHandler(this.btn_CancelFolderScan_Click);

            //
            //lbl_statusAnalyzingText
            //
            this.lbl_statusAnalyzingText.Location = new System.Drawing.Point(92, 329);
            this.lbl_statusAnalyzingText.Name = "lbl_statusAnalyzingText";
            this.lbl_statusAnalyzingText.Size = new System.Drawing.Size(426, 17);
            this.lbl_statusAnalyzingText.TabIndex = 65;
            this.lbl_statusAnalyzingText.Text = "text";


            //
            //btn_FixPlaylistsOnlyOnIPod
            //


            this.btn_FixPlaylistsOnlyOnIPod.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_FixPlaylistsOnlyOnIPod.Image = global::metaIPod.My.Resources.Resources.iPodOnlyPlaylists;
            this.btn_FixPlaylistsOnlyOnIPod.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_FixPlaylistsOnlyOnIPod.Location = new System.Drawing.Point(436, 230);
            this.btn_FixPlaylistsOnlyOnIPod.Margin = new System.Windows.Forms.Padding(0);
            this.btn_FixPlaylistsOnlyOnIPod.Name = "btn_FixPlaylistsOnlyOnIPod";
            this.btn_FixPlaylistsOnlyOnIPod.Size = new System.Drawing.Size(66, 74);
            this.btn_FixPlaylistsOnlyOnIPod.TabIndex = 64;
            this.btn_FixPlaylistsOnlyOnIPod.Text = "Playlists only on iPod";
            this.btn_FixPlaylistsOnlyOnIPod.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_FixPlaylistsOnlyOnIPod, "Copy playlists from your iPod to iTunes.");
            this.btn_FixPlaylistsOnlyOnIPod.UseVisualStyleBackColor = true;
            this.btn_FixPlaylistsOnlyOnIPod.Click += new System.EventHandler(this.btn_FixPlaylistsOnlyOnIPod_Click);
            //
            //Label2
            //
            this.Label2.ForeColor = System.Drawing.Color.Red;
            this.Label2.Location = new System.Drawing.Point(435, 304);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(66, 13);
            this.Label2.TabIndex = 63;
            this.Label2.Text = "Label2";
            this.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.ToolTip1.SetToolTip(this.Label2, (string)("Got tracks without album art?  This feature lets you search " + "\r\nnumerous online data sources to find the best images, then " + "\r\napply them to your tracks."));
            //
            //btn_FixTracksWithoutArt
            //

            this.btn_FixTracksWithoutArt.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_FixTracksWithoutArt.Image = global::metaIPod.My.Resources.Resources.AlbumArt;
            this.btn_FixTracksWithoutArt.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_FixTracksWithoutArt.Location = new System.Drawing.Point(505, 230);
            this.btn_FixTracksWithoutArt.Margin = new System.Windows.Forms.Padding(0);
            this.btn_FixTracksWithoutArt.Name = "btn_FixTracksWithoutArt";
            this.btn_FixTracksWithoutArt.Size = new System.Drawing.Size(66, 74);
            this.btn_FixTracksWithoutArt.TabIndex = 61;
            this.btn_FixTracksWithoutArt.Text = "No Album Art Tracks";
            this.btn_FixTracksWithoutArt.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_FixTracksWithoutArt, (string)("Got tracks without album art?  This feature lets you search " + "\r\nnumerous online data sources to find the best images, then " + "\r\napply them to your tracks."));
            this.btn_FixTracksWithoutArt.UseVisualStyleBackColor = true;
            this.btn_FixTracksWithoutArt.Click += new System.EventHandler(this.btn_FixTracksWithoutArt_Click);
            //
            //btn_FixOnlyOnIPodTracks
            //


            this.btn_FixOnlyOnIPodTracks.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_FixOnlyOnIPodTracks.Image = global::metaIPod.My.Resources.Resources.iPodOnly;
            this.btn_FixOnlyOnIPodTracks.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_FixOnlyOnIPodTracks.Location = new System.Drawing.Point(367, 230);
            this.btn_FixOnlyOnIPodTracks.Margin = new System.Windows.Forms.Padding(0);
            this.btn_FixOnlyOnIPodTracks.Name = "btn_FixOnlyOnIPodTracks";
            this.btn_FixOnlyOnIPodTracks.Size = new System.Drawing.Size(66, 74);
            this.btn_FixOnlyOnIPodTracks.TabIndex = 60;
            this.btn_FixOnlyOnIPodTracks.Text = "Tracks only on iPod";
            this.btn_FixOnlyOnIPodTracks.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_FixOnlyOnIPodTracks, (string)("These are tracks that are found on your iPod, but aren't in iTunes.  " + "\r\nmeta-iPod lets you rapidly copy these tracks back to iTunes and keep " + "\r\nthe track's ratings, playcounts and more!"));
            this.btn_FixOnlyOnIPodTracks.UseVisualStyleBackColor = true;
            this.btn_FixOnlyOnIPodTracks.Click += new System.EventHandler(this.btn_FixOnlyOnIPodTracks_Click);
            //
            //btn_FixLostTracks
            //

            this.btn_FixLostTracks.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_FixLostTracks.Image = global::metaIPod.My.Resources.Resources.LostTracks;
            this.btn_FixLostTracks.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_FixLostTracks.Location = new System.Drawing.Point(298, 230);
            this.btn_FixLostTracks.Margin = new System.Windows.Forms.Padding(0);
            this.btn_FixLostTracks.Name = "btn_FixLostTracks";
            this.btn_FixLostTracks.Size = new System.Drawing.Size(66, 74);
            this.btn_FixLostTracks.TabIndex = 59;
            this.btn_FixLostTracks.Text = "Lost Tracks";
            this.btn_FixLostTracks.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_FixLostTracks, (string)("These are tracks in the Folder Data Sources you selected that " + "\r\naren't in iTunes. You can easily add these back by clicking fix."));
            this.btn_FixLostTracks.UseVisualStyleBackColor = true;
            this.btn_FixLostTracks.Click += new System.EventHandler(this.btn_FixLostTracks_Click);
            //
            //btn_FixDuplicateTracks
            //

            this.btn_FixDuplicateTracks.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_FixDuplicateTracks.Image = global::metaIPod.My.Resources.Resources.duplicateTracks;
            this.btn_FixDuplicateTracks.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_FixDuplicateTracks.Location = new System.Drawing.Point(505, 136);
            this.btn_FixDuplicateTracks.Margin = new System.Windows.Forms.Padding(0);
            this.btn_FixDuplicateTracks.Name = "btn_FixDuplicateTracks";
            this.btn_FixDuplicateTracks.Size = new System.Drawing.Size(66, 74);
            this.btn_FixDuplicateTracks.TabIndex = 58;
            this.btn_FixDuplicateTracks.Text = "Duplicate Tracks";
            this.btn_FixDuplicateTracks.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_FixDuplicateTracks, (string)("meta-Pod will walk you through, step-by-step, so you " + "\r\ncan easily delete your duplicate tracks confidently."));
            this.btn_FixDuplicateTracks.UseVisualStyleBackColor = true;
            this.btn_FixDuplicateTracks.Click += new System.EventHandler(this.btn_FixDuplicateTracks_Click);
            //
            //btn_FixBetterMetaTags
            //

            this.btn_FixBetterMetaTags.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_FixBetterMetaTags.Image = global::metaIPod.My.Resources.Resources.BetterMetadata;
            this.btn_FixBetterMetaTags.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_FixBetterMetaTags.Location = new System.Drawing.Point(436, 136);
            this.btn_FixBetterMetaTags.Margin = new System.Windows.Forms.Padding(0);
            this.btn_FixBetterMetaTags.Name = "btn_FixBetterMetaTags";
            this.btn_FixBetterMetaTags.Size = new System.Drawing.Size(66, 74);
            this.btn_FixBetterMetaTags.TabIndex = 57;
            this.btn_FixBetterMetaTags.Text = "Better Metadata";
            this.btn_FixBetterMetaTags.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_FixBetterMetaTags, (string)("Are the ratings and playcounts newer on your iPod?  " + "\r\nThis feature lets you rapidly update your iTunes tracks " + "\r\nwith that data from your iPod."));
            this.btn_FixBetterMetaTags.UseVisualStyleBackColor = true;
            this.btn_FixBetterMetaTags.Click += new System.EventHandler(this.btn_FixBetterMetaTags_Click);
            //
            //btn_FixMismatchMetadata
            //

            this.btn_FixMismatchMetadata.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_FixMismatchMetadata.Image = global::metaIPod.My.Resources.Resources.MismatchedMetadata;
            this.btn_FixMismatchMetadata.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_FixMismatchMetadata.Location = new System.Drawing.Point(367, 136);
            this.btn_FixMismatchMetadata.Margin = new System.Windows.Forms.Padding(0);
            this.btn_FixMismatchMetadata.Name = "btn_FixMismatchMetadata";
            this.btn_FixMismatchMetadata.Size = new System.Drawing.Size(66, 74);
            this.btn_FixMismatchMetadata.TabIndex = 56;
            this.btn_FixMismatchMetadata.Text = "Mismatched Metadata";
            this.btn_FixMismatchMetadata.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_FixMismatchMetadata, (string)("Mismatched metadata refers to tracks where the file\'s metadata " + "\r\ndoesn\'t match what iTunes is calling the track.  This can happen\r\n if tracks " + "get renamed intentionally or accidentally."));
            this.btn_FixMismatchMetadata.UseVisualStyleBackColor = true;
            this.btn_FixMismatchMetadata.Click += new System.EventHandler(this.btn_FixMisMatchMetatag_Click);
            //
            //btn_FixNoLocationTracks
            //


            this.btn_FixNoLocationTracks.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_FixNoLocationTracks.Image = global::metaIPod.My.Resources.Resources.NoLocation;
            this.btn_FixNoLocationTracks.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btn_FixNoLocationTracks.Location = new System.Drawing.Point(298, 136);
            this.btn_FixNoLocationTracks.Margin = new System.Windows.Forms.Padding(0);
            this.btn_FixNoLocationTracks.Name = "btn_FixNoLocationTracks";
            this.btn_FixNoLocationTracks.Size = new System.Drawing.Size(66, 74);
            this.btn_FixNoLocationTracks.TabIndex = 55;
            this.btn_FixNoLocationTracks.Text = "No Location Tracks";
            this.btn_FixNoLocationTracks.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.ToolTip1.SetToolTip(this.btn_FixNoLocationTracks, (string)("These are tracks in iTunes which have \"!\" next to them.  " + "\r\nThis happens because the file has been moved or deleted."));
            this.btn_FixNoLocationTracks.UseVisualStyleBackColor = true;
            this.btn_FixNoLocationTracks.Click += new System.EventHandler(this.btn_FixNoLocationTracks_Click);
            //
            //Label25
            //
            this.Label25.ForeColor = System.Drawing.Color.Red;
            this.Label25.Location = new System.Drawing.Point(367, 304);
            this.Label25.Name = "Label25";
            this.Label25.Size = new System.Drawing.Size(66, 13);
            this.Label25.TabIndex = 46;
            this.Label25.Text = "Label25";
            this.Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.ToolTip1.SetToolTip(this.Label25, (string)("These are tracks that are found on your iPod, but aren\'t in iTunes.  " + "\r\nmeta-iPod lets you rapidly copy these tracks back to iTunes and keep " + "\r\nthe track\'s ratings, playcounts and more!"));
            //
            //ProgressBar1
            //
            this.ProgressBar1.Location = new System.Drawing.Point(8, 353);
            this.ProgressBar1.Name = "ProgressBar1";
            this.ProgressBar1.Size = new System.Drawing.Size(592, 20);
            this.ProgressBar1.TabIndex = 44;
            //
            //Label23
            //
            this.Label23.ForeColor = System.Drawing.Color.Red;
            this.Label23.Location = new System.Drawing.Point(435, 210);
            this.Label23.Name = "Label23";
            this.Label23.Size = new System.Drawing.Size(66, 13);
            this.Label23.TabIndex = 43;
            this.Label23.Text = "Label23";
            this.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.ToolTip1.SetToolTip(this.Label23, (string)("Are the ratings and playcounts newer on your iPod?  " + "\r\nThis feature lets you rapidly update your iTunes tracks " + "\r\nwith that data from your iPod."));
            //
            //btn_StartAnalyzing
            //
            this.btn_StartAnalyzing.BackColor = System.Drawing.Color.Transparent;
            this.btn_StartAnalyzing.Image = global::metaIPod.My.Resources.Resources.btnImg_StartAnalyzingData;
            this.btn_StartAnalyzing.Location = new System.Drawing.Point(298, 43);
            this.btn_StartAnalyzing.Name = "btn_StartAnalyzing";
            this.btn_StartAnalyzing.Size = new System.Drawing.Size(135, 74);
            this.btn_StartAnalyzing.TabIndex = 41;
            this.ToolTip1.SetToolTip(this.btn_StartAnalyzing, (string)("Once you have all your data sources connected, click here " + "\r\nto analzye them.  This step is needed before they can be fixed."));
            this.btn_StartAnalyzing.UseVisualStyleBackColor = false;
            this.btn_StartAnalyzing.Click += new System.EventHandler(this.btn_StartAnalyzing_Click);

            //
            //Label22
            //
            this.Label22.ForeColor = System.Drawing.Color.Red;
            this.Label22.Location = new System.Drawing.Point(502, 304);
            this.Label22.Name = "Label22";
            this.Label22.Size = new System.Drawing.Size(66, 13);
            this.Label22.TabIndex = 40;
            this.Label22.Text = "Label22";
            this.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.ToolTip1.SetToolTip(this.Label22, (string)("Got tracks without album art?  This feature lets you search " + "\r\nnumerous online data sources to find the best images, then " + "\r\napply them to your tracks."));
            //
            //Label18
            //
            this.Label18.ForeColor = System.Drawing.Color.Red;
            this.Label18.Location = new System.Drawing.Point(295, 304);
            this.Label18.Name = "Label18";
            this.Label18.Size = new System.Drawing.Size(66, 13);
            this.Label18.TabIndex = 38;
            this.Label18.Text = "Label18";
            this.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.ToolTip1.SetToolTip(this.Label18, (string)("These are tracks in the Folder Data Sources you selected that " + "\r\naren\'t in iTunes. You can easily add these back by clicking fix."));
            //
            //Label17
            //
            this.Label17.ForeColor = System.Drawing.Color.Red;
            this.Label17.Location = new System.Drawing.Point(502, 210);
            this.Label17.Name = "Label17";
            this.Label17.Size = new System.Drawing.Size(66, 13);
            this.Label17.TabIndex = 36;
            this.Label17.Text = "Label17";
            this.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.ToolTip1.SetToolTip(this.Label17, (string)("meta-Pod will walk you through, step-by-step, so you " + "\r\ncan easily delete your duplicate tracks confidently."));
            //
            //Label15
            //
            this.Label15.ForeColor = System.Drawing.Color.Red;
            this.Label15.Location = new System.Drawing.Point(367, 210);
            this.Label15.Name = "Label15";
            this.Label15.Size = new System.Drawing.Size(66, 13);
            this.Label15.TabIndex = 34;
            this.Label15.Text = "Label15";
            this.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.ToolTip1.SetToolTip(this.Label15, (string)("Mismatched metadata refers to tracks where the file\'s metadata " + "\r\ndoesn\'t match what iTunes is calling the track.  This can happen\r\n if tracks " + "get renamed intentionally or accidentally."));
            //
            //Label13
            //
            this.Label13.ForeColor = System.Drawing.Color.Red;
            this.Label13.Location = new System.Drawing.Point(298, 210);
            this.Label13.Name = "Label13";
            this.Label13.Size = new System.Drawing.Size(66, 13);
            this.Label13.TabIndex = 32;
            this.Label13.Text = "Label13";
            this.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.ToolTip1.SetToolTip(this.Label13, (string)("These are tracks in iTunes which have \"!\" next to them.  " + "\r\nThis happens because the file has been moved or deleted."));
            //
            //Label10
            //
            this.Label10.Location = new System.Drawing.Point(444, 27);
            this.Label10.Name = "Label10";
            this.Label10.Size = new System.Drawing.Size(45, 13);
            this.Label10.TabIndex = 30;
            this.Label10.Text = "Label10";
            this.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight;
            this.ToolTip1.SetToolTip(this.Label10, "Total Number of Tracks in iTunes Library");
            //
            //Label9
            //
            this.Label9.AutoSize = true;
            this.Label9.Location = new System.Drawing.Point(372, 27);
            this.Label9.Name = "Label9";
            this.Label9.Size = new System.Drawing.Size(66, 13);
            this.Label9.TabIndex = 29;
            this.Label9.Text = "Total tracks:";
            this.ToolTip1.SetToolTip(this.Label9, "Total Number of Tracks in iTunes Library");
            //
            //Label7
            //
            this.Label7.AutoSize = true;
            this.Label7.Font = new System.Drawing.Font("Microsoft Sans Serif", 13f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
            this.Label7.Location = new System.Drawing.Point(356, 5);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(158, 22);
            this.Label7.TabIndex = 28;
            this.Label7.Text = "iTunes Analysis:";

            //
            //btn_AddFolder
            //

            this.btn_AddFolder.Font = new System.Drawing.Font("Arial", 6.5f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));


            this.btn_AddFolder.Image = global::metaIPod.My.Resources.Resources.btnImg_AddFolder;
            this.btn_AddFolder.ImageAlign = System.Drawing.ContentAlignment.TopLeft;
            this.btn_AddFolder.Location = new System.Drawing.Point(8, 323);
            this.btn_AddFolder.Name = "btn_AddFolder";
            this.btn_AddFolder.Size = new System.Drawing.Size(77, 24);
            this.btn_AddFolder.TabIndex = 24;
            this.btn_AddFolder.Text = "Add Folder";
            this.btn_AddFolder.TextAlign = System.Drawing.ContentAlignment.BottomRight;
            this.ToolTip1.SetToolTip(this.btn_AddFolder, (string)("meta-iPod will search your folders for tracks that are not " + "\r\nin iTunes, then give you the option to add them."));
            this.btn_AddFolder.UseVisualStyleBackColor = true;
            this.btn_AddFolder.Click += new System.EventHandler(this.btn_AddFolder_Click);
            //
            //Label6
            //
            this.Label6.AutoSize = true;
            this.Label6.Location = new System.Drawing.Point(5, 16);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(218, 13);
            this.Label6.TabIndex = 5;
            this.Label6.Text = "Current Data Sources (right-click for options):";
            //
            //lv_connectedIPods
            //
            this.lv_connectedIPods.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
        this.col_name,
        this.col_Tracks});
            this.lv_connectedIPods.ContextMenuStrip = this.ContextMenuStrip1;
            this.lv_connectedIPods.Location = new System.Drawing.Point(8, 32);
            this.lv_connectedIPods.Name = "lv_connectedIPods";
            this.lv_connectedIPods.Size = new System.Drawing.Size(252, 285);
            this.lv_connectedIPods.SmallImageList = this.imgList_Sources;
            this.lv_connectedIPods.TabIndex = 4;
            this.lv_connectedIPods.UseCompatibleStateImageBehavior = false;
            this.lv_connectedIPods.View = System.Windows.Forms.View.Details;
            //
            //col_name
            //
            this.col_name.Text = "Name";
            this.col_name.Width = 240;
            //
            //col_Tracks
            //
            this.col_Tracks.Text = "Tracks";
            this.col_Tracks.Width = 108;
            //
            //ContextMenuStrip1
            //
            this.ContextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.RemoveFolderSourceToolStripMenuItem});
            this.ContextMenuStrip1.Name = "ContextMenuStrip1";
            this.ContextMenuStrip1.Size = new System.Drawing.Size(194, 26);
            //
            //RemoveFolderSourceToolStripMenuItem
            //
            this.RemoveFolderSourceToolStripMenuItem.Name = "RemoveFolderSourceToolStripMenuItem";
            this.RemoveFolderSourceToolStripMenuItem.Size = new System.Drawing.Size(193, 22);
            this.RemoveFolderSourceToolStripMenuItem.Text = "Remove Folder Source";
            this.RemoveFolderSourceToolStripMenuItem.Click += new System.EventHandler(this.RemoveFolderSourceToolStripMenuItem_Click);
            //
            //imgList_Sources
            //
            this.imgList_Sources.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imgList_Sources.ImageStream")));
            this.imgList_Sources.TransparentColor = System.Drawing.Color.Transparent;
            this.imgList_Sources.Images.SetKeyName(0, "16x16-iTunesIcon.png");
            this.imgList_Sources.Images.SetKeyName(1, "16x16-folderIcon.png");
            this.imgList_Sources.Images.SetKeyName(2, "16x16-iphoneIcon.ico");
            this.imgList_Sources.Images.SetKeyName(3, "16x16-ipod.ico");
            //
            //tab_TrackTransfer
            //
            this.tab_TrackTransfer.Controls.Add(this.ComboBox2);
            this.tab_TrackTransfer.Controls.Add(this.Label5);
            this.tab_TrackTransfer.Controls.Add(this.Label1);
            this.tab_TrackTransfer.Controls.Add(this.searchText);
            this.tab_TrackTransfer.Controls.Add(this.ListView1);
            this.tab_TrackTransfer.Location = new System.Drawing.Point(4, 22);
            this.tab_TrackTransfer.Name = "tab_TrackTransfer";
            this.tab_TrackTransfer.Padding = new System.Windows.Forms.Padding(3);
            this.tab_TrackTransfer.Size = new System.Drawing.Size(608, 380);
            this.tab_TrackTransfer.TabIndex = 1;
            this.tab_TrackTransfer.Text = "Track Inspector";
            this.tab_TrackTransfer.UseVisualStyleBackColor = true;
            //
            //ComboBox2
            //
            this.ComboBox2.FormattingEnabled = true;
            this.ComboBox2.Location = new System.Drawing.Point(91, 13);
            this.ComboBox2.Name = "ComboBox2";
            this.ComboBox2.Size = new System.Drawing.Size(202, 21);
            this.ComboBox2.TabIndex = 9;
            this.ComboBox2.SelectedIndexChanged += new System.EventHandler(this.ComboBox2_SelectedIndexChanged);
            //
            //Label5
            //
            this.Label5.AutoSize = true;
            this.Label5.Location = new System.Drawing.Point(354, 16);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(68, 13);
            this.Label5.TabIndex = 8;
            this.Label5.Text = "Search Text:";
            //
            //Label1
            //
            this.Label1.AutoSize = true;
            this.Label1.Location = new System.Drawing.Point(10, 17);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(75, 13);
            this.Label1.TabIndex = 1;
            this.Label1.Text = "Track Source:";
            //
            //searchText
            //
            this.searchText.Location = new System.Drawing.Point(428, 13);
            this.searchText.Name = "searchText";
            this.searchText.Size = new System.Drawing.Size(150, 20);
            this.searchText.TabIndex = 7;
            //
            //ListView1
            //
            this.ListView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
        this.col_title,
        this.col_artist,
        this.col_album,
        this.col_rating,
        this.col_genre,
        this.col_playcount});
            this.ListView1.FullRowSelect = true;
            this.ListView1.Location = new System.Drawing.Point(13, 40);
            this.ListView1.Name = "ListView1";
            this.ListView1.Size = new System.Drawing.Size(565, 293);
            this.ListView1.TabIndex = 2;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = System.Windows.Forms.View.Details;
            //
            //col_title
            //
            this.col_title.Text = "Title";
            this.col_title.Width = 120;
            //
            //col_artist
            //
            this.col_artist.Text = "Artist";
            //
            //col_album
            //
            this.col_album.Text = "Album";
            //
            //col_rating
            //
            this.col_rating.Text = "Rating";
            //
            //col_genre
            //
            this.col_genre.Text = "Genre";
            this.col_genre.Width = 64;
            //
            //col_playcount
            //
            this.col_playcount.Text = "Play Count";
            this.col_playcount.Width = 93;
            //
            //MenuStrip1
            //

            this.MenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.FileToolStripMenuItem,
        this.EditToolStripMenuItem,
        this.HelpToolStripMenuItem});
            this.MenuStrip1.Location = new System.Drawing.Point(0, 0);
            this.MenuStrip1.Name = "MenuStrip1";
            this.MenuStrip1.Size = new System.Drawing.Size(616, 24);
            this.MenuStrip1.TabIndex = 1;
            this.MenuStrip1.Text = "MenuStrip1";

            //
            //FileToolStripMenuItem
            //

            this.FileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.ExitToolStripMenuItem});
            this.FileToolStripMenuItem.Name = "FileToolStripMenuItem";
            this.FileToolStripMenuItem.Size = new System.Drawing.Size(35, 20);
            this.FileToolStripMenuItem.Text = "File";
            //
            //ExitToolStripMenuItem
            //

            this.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem";
            this.ExitToolStripMenuItem.Size = new System.Drawing.Size(103, 22);
            this.ExitToolStripMenuItem.Text = "Exit";
            this.ExitToolStripMenuItem.Click += new System.EventHandler(this.ExitToolStripMenuItem_Click);

            //
            //EditToolStripMenuItem
            //

            this.EditToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.PreferencesToolStripMenuItem});
            this.EditToolStripMenuItem.Name = "EditToolStripMenuItem";
            this.EditToolStripMenuItem.Size = new System.Drawing.Size(37, 20);
            this.EditToolStripMenuItem.Text = "Edit";
            //
            //PreferencesToolStripMenuItem
            //

            this.PreferencesToolStripMenuItem.Name = "PreferencesToolStripMenuItem";
            this.PreferencesToolStripMenuItem.Size = new System.Drawing.Size(143, 22);
            this.PreferencesToolStripMenuItem.Text = "Preferences";
            this.PreferencesToolStripMenuItem.Click += new System.EventHandler(this.PreferencesToolStripMenuItem_Click);

            //
            //HelpToolStripMenuItem
            //

            this.HelpToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.AboutToolStripMenuItem});
            this.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem";
            this.HelpToolStripMenuItem.Size = new System.Drawing.Size(40, 20);
            this.HelpToolStripMenuItem.Text = "Help";
            //
            //AboutToolStripMenuItem
            //

            this.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem";
            this.AboutToolStripMenuItem.Size = new System.Drawing.Size(114, 22);
            this.AboutToolStripMenuItem.Text = "About";
            this.AboutToolStripMenuItem.Click += new System.EventHandler(this.AboutToolStripMenuItem_Click);

            //
            //ImageList1
            //
            this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
            this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.ImageList1.Images.SetKeyName(0, "16x16-playlist.ico");
            this.ImageList1.Images.SetKeyName(1, "16x16-MusicNote2.ico");
            this.ImageList1.Images.SetKeyName(2, "16x16-check.ico");
            this.ImageList1.Images.SetKeyName(3, "16x16-PodClassic.ico");
            this.ImageList1.Images.SetKeyName(4, "16x16-PodPhone.ico");
            this.ImageList1.Images.SetKeyName(5, "16x16-PodShuffle.ico");
            //
            //fbd_AddFolder
            //
            this.fbd_AddFolder.Description = "Select folder to add.";
            this.fbd_AddFolder.RootFolder = System.Environment.SpecialFolder.MyComputer;
            //
            //ToolTip1
            //
            this.ToolTip1.AutomaticDelay = 300;
            this.ToolTip1.AutoPopDelay = 10000;
            this.ToolTip1.InitialDelay = 300;
            this.ToolTip1.IsBalloon = true;
            this.ToolTip1.ReshowDelay = 60;
            //
            //MainWindow
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(616, 430);
            this.Controls.Add(this.TabControl1);
            this.Controls.Add(this.MenuStrip1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.MenuStrip1;
            this.Name = "MainWindow";
            this.Text = "meta-iPod: the iTunes Cleaner";

            this.TabControl1.ResumeLayout(false);
            this.TabPage1.ResumeLayout(false);
            this.TabPage1.PerformLayout();
            this.ContextMenuStrip1.ResumeLayout(false);
            this.tab_TrackTransfer.ResumeLayout(false);
            this.tab_TrackTransfer.PerformLayout();
            this.MenuStrip1.ResumeLayout(false);
            this.MenuStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// Designer-created controls. The only wiring they get is the event subscriptions and
        /// properties set in InitializeComponent.
        /// </summary>
        internal virtual TabControl TabControl1 { get; set; }
        internal virtual TabPage tab_TrackTransfer { get; set; }
        internal virtual TabPage TabPage1 { get; set; }
        internal virtual ListView ListView1 { get; set; }
        internal virtual MenuStrip MenuStrip1 { get; set; }
        internal virtual ToolStripMenuItem FileToolStripMenuItem { get; set; }
        internal virtual ToolStripMenuItem EditToolStripMenuItem { get; set; }
        internal virtual ToolStripMenuItem HelpToolStripMenuItem { get; set; }
        internal virtual Label Label5 { get; set; }
        internal virtual System.Windows.Forms.TextBox searchText { get; set; }
        internal virtual Label Label6 { get; set; }
        /// <summary>
        /// Rows are added in the same order as GlobalVars.trackDataSources: library, then folders,
        /// then devices. RemoveFolderSourceToolStripMenuItem_Click relies on that order to turn a
        /// selected row index into a data source.
        /// </summary>
        internal virtual ListView lv_connectedIPods { get; set; }
        internal virtual ColumnHeader col_name { get; set; }
        internal virtual ColumnHeader col_Tracks { get; set; }
        internal virtual ToolStripMenuItem AboutToolStripMenuItem { get; set; }
        internal virtual ToolStripMenuItem ExitToolStripMenuItem { get; set; }
        internal virtual ToolStripMenuItem PreferencesToolStripMenuItem { get; set; }
        internal virtual ColumnHeader col_title { get; set; }
        internal virtual ColumnHeader col_artist { get; set; }
        internal virtual ColumnHeader col_album { get; set; }
        internal virtual ColumnHeader col_rating { get; set; }
        internal virtual ColumnHeader col_genre { get; set; }
        internal virtual ColumnHeader col_playcount { get; set; }
        internal virtual ImageList ImageList1 { get; set; }
        internal virtual Button btn_AddFolder { get; set; }
        internal virtual FolderBrowserDialog fbd_AddFolder { get; set; }
        internal virtual Label Label7 { get; set; }
        /// <summary>
        /// Shows the no-location track count.
        /// </summary>
        internal virtual Label Label13 { get; set; }
        /// <summary>
        /// Shows the total library track count, set in initializeGlobalVars.
        /// </summary>
        internal virtual Label Label10 { get; set; }
        internal virtual Label Label9 { get; set; }
        /// <summary>
        /// Shows the mismatched-metadata count.
        /// </summary>
        internal virtual Label Label15 { get; set; }
        /// <summary>
        /// Shows the count of tracks without album art.
        /// </summary>
        internal virtual Label Label22 { get; set; }
        /// <summary>
        /// Shows the number of folder tracks collected by the folder scan.
        /// </summary>
        internal virtual Label Label18 { get; set; }
        /// <summary>
        /// Shows the duplicate track count.
        /// </summary>
        internal virtual Label Label17 { get; set; }
        internal virtual Button btn_StartAnalyzing { get; set; }
        /// <summary>
        /// Shows how many library tracks have better play data on a device, or "N/A" when no device
        /// is connected.
        /// </summary>
        internal virtual Label Label23 { get; set; }
        internal virtual ProgressBar ProgressBar1 { get; set; }
        /// <summary>
        /// Shows how many device tracks have no library match, or "N/A" when no device is
        /// connected.
        /// </summary>
        internal virtual Label Label25 { get; set; }
        internal virtual ImageList imgList_Sources { get; set; }
        internal virtual Label Label1 { get; set; }
        internal virtual Button btn_FixMismatchMetadata { get; set; }
        internal virtual Button btn_FixNoLocationTracks { get; set; }
        internal virtual Button btn_FixTracksWithoutArt { get; set; }
        internal virtual Button btn_FixOnlyOnIPodTracks { get; set; }
        internal virtual Button btn_FixLostTracks { get; set; }
        internal virtual Button btn_FixDuplicateTracks { get; set; }
        internal virtual Button btn_FixBetterMetaTags { get; set; }
        internal virtual ToolTip ToolTip1 { get; set; }
        internal virtual Button btn_FixPlaylistsOnlyOnIPod { get; set; }
        /// <summary>
        /// Shows how many device playlists have no library playlist with the same title, or "N/A".
        /// </summary>
        internal virtual Label Label2 { get; set; }
        /// <summary>
        /// Bound to an array copy of GlobalVars.trackDataSources, so its SelectedIndex is used as
        /// an index into that list in updateInspector.
        /// </summary>
        internal virtual ComboBox ComboBox2 { get; set; }
        internal virtual ContextMenuStrip ContextMenuStrip1 { get; set; }
        internal virtual ToolStripMenuItem RemoveFolderSourceToolStripMenuItem { get; set; }
        internal virtual Button btn_CancelFolderScan { get; set; }
        internal virtual Label lbl_statusAnalyzingText { get; set; }
        internal virtual Button btn_autoAssignRatings { get; set; }
        /// <summary>
        /// Shows the count of tracks without ratings.
        /// </summary>
        internal virtual Label Label3 { get; set; }

        #endregion

        /// <summary>
        /// Backing fields for the properties below. The property setters move event subscriptions
        /// whenever an instance is replaced.
        /// </summary>
        private PodFinder m_podFinder;
        private IPhoneInterface m_phoneFinder;
        private ITunesTrackLoader m_itTrackLoader;

        /// <summary>
        /// Raised from worker threads after each count is stored; delegate_updateLablesFromEvent
        /// copies the counts into the labels.
        /// </summary>
        private event updateLablesFromEventEventHandler updateLablesFromEvent;
        private delegate void updateLablesFromEventEventHandler();
        private event updateStatusBarEventHandler updateStatusBar;
        private delegate void updateStatusBarEventHandler();
        /// <summary>
        /// Public static status values that delegate_updateStatusBar reads. The handler may also
        /// shorten analyzeStatusLabel and write the result back.
        /// </summary>
        public static string analyzeStatusLabel = "";
        /// <summary>
        /// With the defaults, the progress bar range is 0 to 100 and it starts at 0.
        /// </summary>
        public static int progressBarMaxValue = 100;
        public static int progressBarValue = 0;

        private event analysisCompleteEventHandler analysisComplete;
        private delegate void analysisCompleteEventHandler();
        private event folderScanCompleteEventHandler folderScanComplete;
        private delegate void folderScanCompleteEventHandler();

        /// <summary>
        /// Holds the device whose tracks the inspector last showed, which decides the return value
        /// of updateDisplayFromSelectedTreeNode.
        /// </summary>
        private PodObject lastShownPodObject;

        /// <summary>
        /// Assigning detaches both handlers from the old finder before attaching them to the new
        /// one, so a replaced finder stops refreshing the display. Device found and device removed
        /// both lead to a full redisplay.
        /// </summary>
        private PodFinder podFinder
        {
            get { return m_podFinder; }
            set
            {
                // Null on the first assignment, so there is nothing to detach yet.
                if (m_podFinder != null)
                {
                    m_podFinder.iPodRemoved -= new PodFinder.iPodRemovedEventHandler(refreshOverviewDisplay);
                    m_podFinder.iPodFound -= new PodFinder.iPodFoundEventHandler(refreshOverviewDisplay);
                }

                m_podFinder = value;

                // Assigning null leaves the form with no device events.
                if (m_podFinder != null)
                {
                    m_podFinder.iPodRemoved += new PodFinder.iPodRemovedEventHandler(refreshOverviewDisplay);
                    m_podFinder.iPodFound += new PodFinder.iPodFoundEventHandler(refreshOverviewDisplay);
                }
            }
        }

        /// <summary>
        /// Same swap pattern as podFinder. Disconnection removes a phone entry, and discovery
        /// redraws the source list.
        /// </summary>
        private IPhoneInterface phoneFinder
        {
            get { return m_phoneFinder; }
            set
            {
                // Null on the first assignment, and also null if the constructor in
                // MainWindow_Load threw.
                if (m_phoneFinder != null)
                {
                    m_phoneFinder.iPhoneIsDisconnected -= new IPhoneInterface.iPhoneIsDisconnectedEventHandler(iPhoneDisconnectHandler);
                    m_phoneFinder.iPhoneFound -= new IPhoneInterface.iPhoneFoundEventHandler(iPhoneFoundHandler);
                }

                m_phoneFinder = value;

                if (m_phoneFinder != null)
                {
                    m_phoneFinder.iPhoneIsDisconnected += new IPhoneInterface.iPhoneIsDisconnectedEventHandler(iPhoneDisconnectHandler);
                    m_phoneFinder.iPhoneFound += new IPhoneInterface.iPhoneFoundEventHandler(iPhoneFoundHandler);
                }
            }
        }

        /// <summary>
        /// The loader raises its own updateStatusBar event. It is routed to the same handler as
        /// this form's event, so loader progress reaches the progress bar and status label.
        /// </summary>
        private ITunesTrackLoader localITTrackLoader
        {
            get { return m_itTrackLoader; }
            set
            {
                if (m_itTrackLoader != null)
                {
                    m_itTrackLoader.updateStatusBar -= new ITunesTrackLoader.updateStatusBarEventHandler(delegate_updateStatusBar);
                }

                m_itTrackLoader = value;

                if (m_itTrackLoader != null)
                {
                    m_itTrackLoader.updateStatusBar += new ITunesTrackLoader.updateStatusBarEventHandler(delegate_updateStatusBar);
                }
            }
        }

        private void iPhoneFoundHandler()
        {
            // The phone can be found while the window is still loading, when (under Mono) only
            // its controls already know they belong to the UI thread.
            if (lv_connectedIPods.InvokeRequired)
            {
                // Re-enters this method on the thread that owns the list view; that second call
                // finds InvokeRequired false and takes the else branch.
                lv_connectedIPods.Invoke(new MethodInvoker(iPhoneFoundHandler));
            }
            else
            {
                updateOverviewDisplay();
            }
        }

        private void removeFirstIPhone()
        {
            // Only the first entry flagged isIPhone is removed. The break also keeps RemoveAt from
            // shifting the indexes of later entries while the loop is still running.
            int i = 0;
            for (i = 0; i <= GlobalVars.iPodList.Count - 1; i++)
            {
                PodObject pod = (PodObject)GlobalVars.iPodList[i];
                if (pod.isIPhone)
                {
                    GlobalVars.iPodList.RemoveAt(i);
                    break;
                }
            }
            // Runs even when no phone entry was found, so the source list is redrawn in every
            // case.
            updateOverviewDisplay();
        }

        public void iPhoneDisconnectHandler()
        {
            // Checks the form rather than a control, then re-enters on the UI thread before the
            // shared device list is changed.
            if (this.InvokeRequired)
            {
                this.Invoke(new MethodInvoker(iPhoneDisconnectHandler));
            }
            else
            {
                removeFirstIPhone();
            }
        }

        /// <summary>
        /// Clears the placeholder texts the designer put in the count labels, such as "Label13", so
        /// nothing shows until a count is known.
        /// </summary>
        private void resetAnalysisLabels()
        {
            Label10.Text = "";
            Label13.Text = "";
            Label15.Text = "";
            Label23.Text = "";
            Label17.Text = "";
            Label18.Text = "";
            Label25.Text = "";
            Label22.Text = "";
            Label2.Text = "";
            Label3.Text = "";
        }



        private void startPodFinder()
        {
            // Assigning through the property attaches the found and removed handlers before
            // startScan runs, so devices found by the scan reach refreshOverviewDisplay.
            podFinder = new PodFinder();
            podFinder.startScan();
        }

        private void initializeGlobalVars()
        {
            // The library interface is created once and then reused. The track list is reloaded on
            // every call.
            if (GlobalVars.itunesLibInterface == null)
            {
                GlobalVars.itunesLibInterface = new ITunesLibInterface();
            }
            GlobalVars.itunesLibInterface.loadITLibTracks();
            // Label10 shows the number of library tracks loaded by loadITLibTracks.
            Label10.Text = GlobalVars.itunesLibInterface.itTracks.Length.ToString();
        }

        private void fillGlobalTracksArray()
        {
            // Runs on the analysis worker thread. The counts below are read only after
            // loadTrackMetaData has returned and the result has been stored in
            // GlobalVars.iTunesLibraryTracks.
            GlobalVars.iTunesLibraryTracks = localITTrackLoader.loadTrackMetaData();

            DLG_FixNoLocationTracks.noLocationTracksCount = GlobalVars.itTracksWithoutLocation.Count;
            // The label event is raised after each count is stored, so the overview fills in step
            // by step instead of all at the end.
            updateLablesFromEvent?.Invoke();

            DLG_FixMismatchMetadata.MismatchMetaDataCount = localITTrackLoader.getMismatchedTrackCount();
            updateLablesFromEvent?.Invoke();

            // This call updates the dialog's static tracksWithoutRatingsCount, which
            // delegate_updateLablesFromEvent shows in Label3.
            DLG_AutoAssignRatings.updateTracksWithoutRatingsCount();
            updateLablesFromEvent?.Invoke();
        }


        private void folderTrackDataThreadHandler()
        {
            // Cleared at the start so that a cancel from an earlier scan does not stop this one at
            // once.
            GlobalVars.cancelFolderScan = false;


            var filesInFolder = new ArrayList();
            var tmpTrackPaths = new ArrayList();
            int i = 0;
            for (i = 0; i <= GlobalVars.folderList.Count - 1; i++)
            {
                // Each folder's paths are also stored on its FolderData as a string array, so the
                // inspector can list that folder's tracks later.
                tmpTrackPaths = localITTrackLoader.loadFolderData(((FolderData)GlobalVars.folderList[i]).path);

                string[] folderTrackPaths = new string[tmpTrackPaths.Count];
                int j = 0;
                for (j = 0; j <= tmpTrackPaths.Count - 1; j++)
                {
                    folderTrackPaths[j] = tmpTrackPaths[j].ToString();
                }
                ((FolderData)GlobalVars.folderList[i]).trackPaths = folderTrackPaths;

                // The first non-empty folder's list is taken as it is. Each later non-empty folder
                // adds only what removeDuplicateTracks returns for its paths compared against the
                // paths already collected. Empty folders add nothing.
                if ((filesInFolder.Count > 0 & tmpTrackPaths.Count > 0))
                {
                    filesInFolder.AddRange(localITTrackLoader.removeDuplicateTracks(ref tmpTrackPaths, ref filesInFolder));
                }
                else if (tmpTrackPaths.Count > 0)
                {
                    filesInFolder = tmpTrackPaths;
                }
                // Cancel is checked only after a folder finishes loading, so the current folder is
                // completed. The library comparison below and folderScanComplete still run after a
                // cancel.
                if (GlobalVars.cancelFolderScan)
                {
                    break;
                }
            }

            // Compares the collected folder paths with the library's track paths. The result
            // becomes GlobalVars.myMusicTrackList, the input for the folder-track objects.
            ArrayList iTunesTrackPaths = localITTrackLoader.getITunesTrackPaths(ref GlobalVars.iTunesLibraryTracks);
            GlobalVars.myMusicTrackList = localITTrackLoader.removeDuplicateTracks(ref filesInFolder, ref iTunesTrackPaths);
            fillGlobalTrackObject(GlobalVars.myMusicTrackList);


            // Refreshes Label18 from GlobalVars.globalFolderTracks, which fillGlobalTrackObject
            // has just extended.
            updateLablesFromEvent?.Invoke();


            // Hands control back to the UI thread, which hides the scan controls and enables the
            // fix buttons.
            folderScanComplete?.Invoke();
        }


        /// <summary>
        /// Reads the title, first performer and album from each file with TagLib and adds a
        /// folderTrack to the existing GlobalVars.globalFolderTracks list. A file that throws while
        /// it is opened or read is skipped, so the list can be shorter than trackPaths.
        /// </summary>
        private void fillGlobalTrackObject(string[] trackPaths)
        {
            int i = 0;
            for (i = 0; i <= trackPaths.LongLength - 1; i++)
            {
                try
                {
                    folderTrack myTrack = new folderTrack();
                    myTrack.location = trackPaths[i];

                    var localSong = TagLib.File.Create(trackPaths[i]);
                    myTrack.name = localSong.Tag.Title;
                    myTrack.artist = localSong.Tag.FirstPerformer;
                    myTrack.album = localSong.Tag.Album;
                    GlobalVars.globalFolderTracks.Add(myTrack);
                }
                catch (Exception ex)
                {
                    //Do Nothing
                }
            }
        }


        /// <summary>
        /// Switches all nine fix buttons together. Load uses it to disable them until analysis has
        /// produced data.
        /// </summary>
        private void setFixButtonsEnabled(bool status)
        {
            btn_autoAssignRatings.Enabled = status;
            btn_FixBetterMetaTags.Enabled = status;
            btn_FixOnlyOnIPodTracks.Enabled = status;
            btn_FixPlaylistsOnlyOnIPod.Enabled = status;
            btn_FixDuplicateTracks.Enabled = status;
            btn_FixLostTracks.Enabled = status;
            btn_FixMismatchMetadata.Enabled = status;
            btn_FixNoLocationTracks.Enabled = status;
            btn_FixTracksWithoutArt.Enabled = status;
        }


        private void MainWindow_Load(object sender, System.EventArgs e)
        {
            // The steps below run in order. The track loader and the library interface must exist
            // before the first updateOverviewDisplay, which reads GlobalVars.itunesLibInterface.
            SplashScreen1.updateStatusText("Initializing MainWindow...");
            setFixButtonsEnabled(false);
            resetAnalysisLabels();

            SplashScreen1.updateStatusText("Initializing iPhone Interface...");
            // If the phone interface cannot be created, the exception is ignored and phoneFinder
            // stays null, so phone connect and disconnect events are never handled.
            try
            {
                phoneFinder = new IPhoneInterface();
            }
            catch (Exception ex)
            {
            }


            SplashScreen1.updateStatusText("Initializing Track Loader");
            // Assigning through the property subscribes the form to the loader's status updates
            // before any analysis can start.
            localITTrackLoader = new ITunesTrackLoader();

            SplashScreen1.updateStatusText("Initializing iPod Search...");
            startPodFinder();


            SplashScreen1.updateStatusText("Loading iTunes COM interface...");
            // Loads the library tracks and sets Label10. updateOverviewDisplay later reads
            // b_iTunesIsLoaded from the interface created here.
            initializeGlobalVars();

            SplashScreen1.updateStatusText("Initalizing My Music Folder...");
            //initialize My Music Folder
            try
            {
                // The music folder becomes the first folder source. If resolving the special
                // directory throws, the folder is left out and loading continues.
                FolderData myFolder = new FolderData();
                myFolder.name = "My Music Folder";
                myFolder.path = metaIPod.My.MyProject.Computer.FileSystem.SpecialDirectories.MyMusic;

                GlobalVars.folderList.Add(myFolder);
            }
            catch (Exception ex)
            {

            }


            SplashScreen1.updateStatusText("Updating display...");
            updateOverviewDisplay();
        }

        /// <summary>
        /// Runs on the UI thread from delegate_analysisComplete. For each device it matches every
        /// track to the library by exact equality of name, artist and album, and records the tracks
        /// that have no match. It also counts device playlists whose title has no match in the
        /// library, totalled over all devices.
        /// </summary>
        private void basicAnalysis()
        {
            // With no devices the three device labels show "N/A" in black. The method returns
            // before any matching, so the earlier device results are left as they were.
            if (GlobalVars.iPodList.Count <= 0)
            {
                Label25.Text = "N/A";
                Label25.ForeColor = System.Drawing.Color.Black;
                Label23.Text = "N/A";
                Label23.ForeColor = System.Drawing.Color.Black;
                Label2.Text = "N/A";
                Label2.ForeColor = System.Drawing.Color.Black;
                return;
            }

            Label23.ForeColor = System.Drawing.Color.Red;
            Label25.ForeColor = System.Drawing.Color.Red;

            int playlistsOnlyOnIPod = 0;

            int i = 0;
            for (i = 0; i <= GlobalVars.iPodList.Count - 1; i++)
            {
                PodObject myCurrentPodObject = (PodObject)GlobalVars.iPodList[i];
                ArrayList tracksNotInItunesList = new ArrayList();


                int k = 0;
                // This is a nested linear search: each device track is compared with library
                // tracks until the first match, so the cost grows with device tracks times library
                // tracks.
                for (k = 0; k <= myCurrentPodObject.podDatabase.trackData.Length - 1; k++)
                {
                    bool trackFoundInITunes = false;
                    int j = 0;
                    for (j = 0; j <= GlobalVars.iTunesLibraryTracks.Length - 1; j++)
                    {
                        if (myCurrentPodObject.podDatabase.trackData[k].Name == GlobalVars.iTunesLibraryTracks[j].metaTitle & myCurrentPodObject.podDatabase.trackData[k].Artist == GlobalVars.iTunesLibraryTracks[j].metaArtist & myCurrentPodObject.podDatabase.trackData[k].Album == GlobalVars.iTunesLibraryTracks[j].metaAlbum)
                        {
                            //track matched object
                            trackFoundInITunes = true;
                            // A match links both ways: the library entry gets the device track,
                            // and the device track gets the library's track data and
                            // isAlreadyOnPC.
                            GlobalVars.iTunesLibraryTracks[j].podTrack = myCurrentPodObject.podDatabase.trackData[k];
                            myCurrentPodObject.podDatabase.trackData[k].itTrackData = GlobalVars.iTunesLibraryTracks[j].itTrackData;
                            myCurrentPodObject.podDatabase.trackData[k].isAlreadyOnPC = true;

                            // Since & binds tighter than |, this reads as: library played fewer
                            // times, or (library rating is 0 and device stars above 0). Example:
                            // library played 3 and device 5 clears the flag. Library 5 and device
                            // 5 with rating 0 and 60 stars also clears it. Library 5 and device 3
                            // with rating 40 breaks out first.
                            if (!(GlobalVars.iTunesLibraryTracks[j].itTrackData.PlayedCount < myCurrentPodObject.podDatabase.trackData[k].playCount | GlobalVars.iTunesLibraryTracks[j].itTrackData.Rating == 0 & myCurrentPodObject.podDatabase.trackData[k].Stars > 0))
                            {
                                //matched but tags are better in iTunes
                                break;
                            }
                            //matched but tags are better on iPod
                            GlobalVars.iTunesLibraryTracks[j].b_metaTagsOptimal = false;
                            // Only the first matching library track is considered.
                            // b_metaTagsOptimal is only ever cleared in this method, never set
                            // back.
                            break;
                        }
                    }
                    if ((!trackFoundInITunes))
                    {
                        // tracksOnlyOnIPod later sums these lists.
                        tracksNotInItunesList.Add(myCurrentPodObject.podDatabase.trackData[k]);
                    }
                }

                //compare playlists
                int p = 0;
                // Each playlist is matched to iTunes by title alone.
                for (p = 0; p <= myCurrentPodObject.podDatabase.playlistData.Length - 1; p++)
                {
                    bool playlistFoundInItunes = false;
                    int j = 0;
                    // The playlist collection is indexed from 1 to Count inclusive, unlike the
                    // zero-based arrays around it.
                    for (j = 1; j <= GlobalVars.globalITPlaylistCollection.Count; j++)
                    {
                        if (myCurrentPodObject.podDatabase.playlistData[p].title == GlobalVars.globalITPlaylistCollection[j].Name)
                        {
                            playlistFoundInItunes = true;
                            break;
                        }
                    }
                    if ((!playlistFoundInItunes))
                    {
                        // This is a local total that starts at zero on each call, so it counts
                        // every unmatched playlist across all devices.
                        playlistsOnlyOnIPod += 1;
                    }
                }

                //converts tracksNotInItunes to array so GUI can see it.
                // tracksNotInItunes is replaced on every pass, so counts from an earlier analysis
                // never accumulate.
                myCurrentPodObject.tracksNotInItunes = new PodTrack[tracksNotInItunesList.Count];
                int t = 0;
                for (t = 0; t <= tracksNotInItunesList.Count - 1; t++)
                {
                    myCurrentPodObject.tracksNotInItunes[t] = (PodTrack)tracksNotInItunesList[t];
                }
            }

            // The three counts are written only after every device has been processed, since
            // tracksOnlyOnIPod reads the arrays built above.
            Label25.Text = tracksOnlyOnIPod().ToString();
            Label23.Text = tracksMetaBetterOnIPod().ToString();
            Label2.Text = playlistsOnlyOnIPod.ToString();
        }

        /// <summary>
        /// Counts library tracks whose flag basicAnalysis has cleared. Each library track is
        /// counted once, whichever device it matched.
        /// </summary>
        private int tracksMetaBetterOnIPod()
        {
            int count = 0;

            int i = 0;
            for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
            {
                if ((!GlobalVars.iTunesLibraryTracks[i].b_metaTagsOptimal))
                {
                    count += 1;
                }
            }

            return count;
        }

        private int tracksOnlyOnIPod()
        {
            // Sums the per-device arrays that basicAnalysis just rebuilt. Example: devices with 4
            // and 7 unmatched tracks give 11.
            int count = 0;

            int i = 0;
            for (i = 0; i <= GlobalVars.iPodList.Count - 1; i++)
            {
                PodObject myCurrentPodObject = (PodObject)GlobalVars.iPodList[i];
                count = count + myCurrentPodObject.tracksNotInItunes.Length;
            }

            return count;
        }

        private void activateButtons()
        {
            // The three device-related buttons are enabled only when a device is connected. The
            // other six are always enabled, and nothing here disables any of them.
            if (GlobalVars.iPodList.Count > 0)
            {
                btn_FixBetterMetaTags.Enabled = true;
                btn_FixOnlyOnIPodTracks.Enabled = true;
                btn_FixPlaylistsOnlyOnIPod.Enabled = true;
            }
            btn_autoAssignRatings.Enabled = true;
            btn_FixDuplicateTracks.Enabled = true;
            btn_FixLostTracks.Enabled = true;
            btn_FixMismatchMetadata.Enabled = true;
            btn_FixNoLocationTracks.Enabled = true;
            btn_FixTracksWithoutArt.Enabled = true;
        }


        private void dataThreadHandler()
        {
            // Library track data has to be loaded first, because the duplicate and album-art
            // counts below work on it.
            fillGlobalTracksArray();
            DLG_FixDuplicateTracks.DuplicateTrackCount = localITTrackLoader.countDuplicates();
            updateLablesFromEvent?.Invoke();

            DLG_FixNoArtTracks.TracksWithoutAlbumArtCount = localITTrackLoader.getNoAlbumArtCount();
            updateLablesFromEvent?.Invoke();

            // The last step hands off to the UI thread, which runs basicAnalysis and may start the
            // folder scan.
            analysisComplete?.Invoke();
        }

        private void delegate_updateStatusBar()
        {
            if (this.InvokeRequired)
            {
                // The event is raised from worker threads, including the track loader's. Invoke
                // blocks the caller until the UI has been updated.
                this.Invoke(new MethodInvoker(delegate_updateStatusBar));
            }
            else
            {
                // Shows the bar on every update. This brings it back during a folder scan after
                // delegate_analysisComplete has hidden it.
                ProgressBar1.Visible = true;
                ProgressBar1.Maximum = progressBarMaxValue;
                ProgressBar1.Value = progressBarValue;
                ProgressBar1.Refresh();
                // Each pass removes the text up to and including the next backslash.
                // "C:\Music\Library\Artists\Band\Album\Disc\Track01.mp3" (52 characters) becomes
                // "Disc\Track01.mp3". When fewer backslashes are left, IndexOf returns -1 and
                // Remove(0, 0) leaves the text as it is.
                if (analyzeStatusLabel.Length > 40)
                {
                    //drop the first six folders of the path
                    string shortLabel = analyzeStatusLabel;
                    int k = 0;
                    for (k = 0; k < 6; k++)
                    {
                        shortLabel = shortLabel.Remove(0, shortLabel.IndexOf("\\", 0) + 1);
                    }
                    // The shortened text is written back to the static field, so later reads see
                    // it.
                    analyzeStatusLabel = shortLabel;
                }
                lbl_statusAnalyzingText.Text = analyzeStatusLabel;
                lbl_statusAnalyzingText.Refresh();
            }
        }


        private void delegate_analysisComplete()
        {
            if (this.InvokeRequired)
            {
                this.Invoke(new MethodInvoker(delegate_analysisComplete));
            }
            else
            {
                // Device matching runs here on the UI thread, after all the library data from the
                // worker is in place.
                basicAnalysis();
                // The folder scan is optional. When it runs, a second worker is started and this
                // method continues without waiting for it.
                if (GlobalVars.scanForLostTracksEnabled)
                {
                    btn_CancelFolderScan.Visible = true;
                    lbl_statusAnalyzingText.Visible = true;
                    ProgressBar1.Visible = true;
                    var localScanThread = new Thread(folderTrackDataThreadHandler);
                    localScanThread.Start();
                }

                // The buttons are enabled and the bar hidden right away, even while a folder scan
                // is still running. btn_StartAnalyzing is not re-enabled here.
                activateButtons();
                ProgressBar1.Visible = false;
            }
        }

        private void delegate_folderScanComplete()
        {
            if (this.InvokeRequired)
            {
                this.Invoke(new MethodInvoker(delegate_folderScanComplete));
            }
            else
            {
                // Enables the same buttons again and hides the scan controls that
                // delegate_analysisComplete showed.
                activateButtons();
                ProgressBar1.Visible = false;
                btn_CancelFolderScan.Visible = false;
                lbl_statusAnalyzingText.Visible = false;
            }
        }

        private void delegate_updateLablesFromEvent()
        {
            if (this.InvokeRequired)
            {
                this.Invoke(new MethodInvoker(delegate_updateLablesFromEvent));
            }
            else
            {
                // Each label shows its count only when it is above zero; a zero count leaves the
                // label blank instead of showing "0".
                if (DLG_FixDuplicateTracks.DuplicateTrackCount > 0)
                {
                    Label17.Text = DLG_FixDuplicateTracks.DuplicateTrackCount.ToString();
                }
                else
                {
                    Label17.Text = "";
                }
                if (DLG_FixNoArtTracks.TracksWithoutAlbumArtCount > 0)
                {
                    Label22.Text = DLG_FixNoArtTracks.TracksWithoutAlbumArtCount.ToString();
                }
                else
                {
                    Label22.Text = "";
                }
                if (DLG_FixNoLocationTracks.noLocationTracksCount > 0)
                {
                    Label13.Text = DLG_FixNoLocationTracks.noLocationTracksCount.ToString();
                }
                else
                {
                    Label13.Text = "";
                }
                if (DLG_FixMismatchMetadata.MismatchMetaDataCount > 0)
                {
                    Label15.Text = DLG_FixMismatchMetadata.MismatchMetaDataCount.ToString();
                }
                else
                {
                    Label15.Text = "";
                }
                // Label18 takes its count from the folder-track list rather than from a dialog's
                // static field.
                if (GlobalVars.globalFolderTracks.Count > 0)
                {
                    Label18.Text = GlobalVars.globalFolderTracks.Count.ToString();
                }
                else
                {
                    Label18.Text = "";
                }
                if (DLG_AutoAssignRatings.tracksWithoutRatingsCount > 0)
                {
                    Label3.Text = DLG_AutoAssignRatings.tracksWithoutRatingsCount.ToString();
                }
                else
                {
                    Label3.Text = "";
                }
            }
        }


        private void btn_StartAnalyzing_Click(object sender, System.EventArgs e)
        {
            // The button is disabled and repainted before the thread starts, so the disabled state
            // shows at once. A second analysis cannot be started from this button.
            btn_StartAnalyzing.Enabled = false;
            btn_StartAnalyzing.Refresh();
            // A new Thread is a foreground thread by default, so the process does not exit until
            // the analysis finishes.
            var localScanThread = new Thread(dataThreadHandler);
            localScanThread.Start();
        }

        private void btn_AddFolder_Click(object sender, System.EventArgs e)
        {
            if (fbd_AddFolder.ShowDialog() == DialogResult.OK)
            {
                string parsedString = null;

                FolderData myFolder = new FolderData();
                myFolder.path = fbd_AddFolder.SelectedPath;
                // The label is the text after the last separator. For a drive root such as "D:\"
                // that text is empty, so the root name is used instead.
                parsedString = myFolder.path.Remove(0, myFolder.path.LastIndexOf(Path.DirectorySeparatorChar) + 1);
                if (parsedString == "")
                {
                    parsedString = Directory.GetDirectoryRoot(myFolder.path);
                }
                myFolder.name = parsedString;

                // The same path can be added more than once, because no existing entry is checked.
                GlobalVars.folderList.Add(myFolder);
                updateOverviewDisplay();
            }
        }

        /// <summary>
        /// Builds a root node for the device, tagged with the device object, with one child node
        /// per playlist tagged with its PodPlaylist. The device needs at least one playlist entry,
        /// and the first entry is shown through the root node instead.
        /// </summary>
        private TreeNode createPlaylistNode(ref PodObject m_pObject)
        {
            // The array leaves out the first playlist entry. For 5 playlists it holds 4 nodes,
            // filled from indexes 1 to 4.
            TreeNode[] nodeList = new TreeNode[m_pObject.podDatabase.playlistData.Length - 1];

            int i = 0;
            for (i = 1; i <= m_pObject.podDatabase.playlistData.Length - 1; i++)
            {
                TreeNode currentNode = new TreeNode(m_pObject.podDatabase.playlistData[i].title);
                currentNode.Tag = m_pObject.podDatabase.playlistData[i];
                nodeList[i - 1] = currentNode;
            }

            TreeNode playlistNode = new TreeNode(m_pObject.title, nodeList);
            playlistNode.Tag = m_pObject;
            return playlistNode;
        }

        public void updateOverviewDisplay()
        {
            // The list view and GlobalVars.trackDataSources are both cleared and refilled in the
            // same order, so a row index and a data source index refer to the same source.
            lv_connectedIPods.Items.Clear();
            GlobalVars.trackDataSources.Clear();

            if (GlobalVars.itunesLibInterface.b_iTunesIsLoaded)
            {
                TrackDataSource iTunesDataSource = new TrackDataSource();
                iTunesDataSource.isITunes = true;
                iTunesDataSource.name = "iTunes Music Library";
                // Image indexes follow imgList_Sources: 0 library, 1 folder, 2 phone, 3 other
                // device.
                iTunesDataSource.imageIndex = 0;
                GlobalVars.trackDataSources.Add(iTunesDataSource);

                lv_connectedIPods.Items.Add("iTunes Music Library", 0);
                // The library row is tagged with a marker string, the same string
                // updateDisplayFromSelectedTreeNode tests for.
                lv_connectedIPods.Items[0].Tag = "isITunes";
            }


            int i = 0;
            int j = 0;
            for (i = 0; i <= GlobalVars.folderList.Count - 1; i++)
            {
                TrackDataSource fTDS = new TrackDataSource();
                fTDS.isFolder = true;
                fTDS.name = ((FolderData)GlobalVars.folderList[i]).name;
                fTDS.DataObject = GlobalVars.folderList[i];
                fTDS.imageIndex = 1;
                GlobalVars.trackDataSources.Add(fTDS);

                lv_connectedIPods.Items.Add(((FolderData)GlobalVars.folderList[i]).name, 1);
            }
            for (j = 0; j <= GlobalVars.iPodList.Count - 1; j++)
            {
                TrackDataSource cTDS = new TrackDataSource();
                cTDS.isIPod = true;
                cTDS.name = ((PodObject)GlobalVars.iPodList[j]).title;
                cTDS.DataObject = GlobalVars.iPodList[j];
                if (((PodObject)GlobalVars.iPodList[j]).isIPhone)
                {
                    cTDS.imageIndex = 2;

                    lv_connectedIPods.Items.Add(((PodObject)GlobalVars.iPodList[j]).title.ToString(), 2);
                }
                else
                {
                    cTDS.imageIndex = 3;

                    lv_connectedIPods.Items.Add(((PodObject)GlobalVars.iPodList[j]).title.ToString(), 3);
                }
                GlobalVars.trackDataSources.Add(cTDS);
            }
            // The combo box gets a snapshot array, so later changes to trackDataSources show only
            // after the next call to this method.
            ComboBox2.DataSource = GlobalVars.trackDataSources.ToArray(typeof(TrackDataSource));
            ComboBox2.DisplayMember = "getName";
        }

        /// <summary>
        /// Matches the parameterless signature of the finder's events and redraws the whole source
        /// list.
        /// </summary>
        private void refreshOverviewDisplay()
        {
            updateOverviewDisplay();
        }

        private void AboutToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
            My.MyProject.Forms.AboutBox1.Show();
        }

        private void updateItunesColumns()
        {
            // The group serves only as a temporary container for the new items, which are then
            // added to ListView1 together.
            ListViewGroup newGroup = new ListViewGroup();

            int i = 0;
            for (i = 0; i <= GlobalVars.itunesLibInterface.itTracks.Length - 1; i++)
            {
                iTunesLib.IITTrack localTrack = GlobalVars.itunesLibInterface.itTracks[i];
                ListViewItem newItem = new ListViewItem(localTrack.Name, newGroup);
                newItem.SubItems.Add(localTrack.Artist);
                newItem.SubItems.Add(localTrack.Album);
                // The rating is divided by 20, so a library rating of 60 shows as 3 and 70 shows
                // as 3.5.
                newItem.SubItems.Add(Convert.ToString(localTrack.Rating / 20.0));
                newItem.SubItems.Add(localTrack.Genre);
                newItem.SubItems.Add(Convert.ToString(localTrack.PlayedCount));
                newItem.Tag = localTrack;
            }

            ListView1.Items.Clear();
            ListView1.Items.AddRange(newGroup.Items);
        }

        /// <summary>
        /// Lists the device tracks in the playlist's order, finding each ID with a linear search of
        /// the device's tracks. An ID with no matching track is skipped.
        /// </summary>
        private void fillInPodPlaylistColoumns(ref PodObject m_pObject, ref PodPlaylist m_pPlaylist)
        {
            ListViewGroup newGroup = new ListViewGroup();

            int i = 0;
            for (i = 0; i <= m_pPlaylist.trackIDs.Length - 1; i++)
            {
                int j = 0;
                for (j = 0; j <= m_pObject.podDatabase.trackData.Length - 1; j++)
                {
                    if ((long)m_pPlaylist.trackIDs[i] == m_pObject.podDatabase.trackData[j].TrackIDNum)
                    {
                        PodTrack localPodTrack = m_pObject.podDatabase.trackData[j];
                        ListViewItem newItem = new ListViewItem(localPodTrack.Name, newGroup);
                        newItem.SubItems.Add(localPodTrack.Artist);
                        newItem.SubItems.Add(localPodTrack.Album);
                        // Stars are scaled the same way as library ratings, so 80 shows as 4.
                        newItem.SubItems.Add(Convert.ToString(localPodTrack.Stars / 20.0));
                        newItem.SubItems.Add(localPodTrack.Genre);
                        newItem.SubItems.Add(Convert.ToString(localPodTrack.playCount));
                        newItem.Tag = m_pObject.podDatabase.trackData[j];
                        break;
                    }
                }
            }

            ListView1.Items.Clear();
            ListView1.Items.AddRange(newGroup.Items);
        }

        /// <summary>
        /// A root node shows its device's first playlist, and a child node shows its own playlist.
        /// Returns true for the library node, or when the device differs from lastShownPodObject,
        /// which is then updated.
        /// </summary>
        private bool updateDisplayFromSelectedTreeNode(ref TreeNode m_treeNode)
        {
            if (m_treeNode.Tag.Equals("isITunes"))
            {
                updateItunesColumns();
                return true;
            }

            if (m_treeNode.Parent == null)
            {
                PodObject m_pObject = (PodObject)m_treeNode.Tag;
                fillInPodPlaylistColoumns(ref m_pObject, ref m_pObject.podDatabase.playlistData[0]);
                // The local was passed by ref, so it is written back in case the callee replaced
                // it and the node's Tag should reflect that.
                m_treeNode.Tag = m_pObject;

                // The return value reports whether the selected device differs from the one cached
                // in lastShownPodObject; the constructor sets it, so the first comparison has an
                // object to compare against.
                if ((!m_treeNode.Tag.Equals(lastShownPodObject)))
                {
                    //Caches pObject
                    lastShownPodObject = (PodObject)m_treeNode.Tag;
                    return true;
                }
            }
            else
            {
                // A child node's device is on its parent. Both tags are written back after the ref
                // call, as in the root branch.
                PodObject m_pObject = (PodObject)m_treeNode.Parent.Tag;
                TreeNode m_pNode = m_treeNode;
                PodPlaylist m_pPlaylist = (PodPlaylist)m_pNode.Tag;
                fillInPodPlaylistColoumns(ref m_pObject, ref m_pPlaylist);
                m_pNode.Tag = m_pPlaylist;
                m_treeNode.Parent.Tag = m_pObject;

                if ((!m_treeNode.Parent.Tag.Equals(lastShownPodObject)))
                {
                    //Caches pObject
                    lastShownPodObject = (PodObject)m_treeNode.Parent.Tag;
                    return true;
                }
            }

            return false;
        }

        private void sourceTree_AfterSelect(object sender, TreeViewEventArgs e)
        {
            // Returns early when the event carries no node.
            if (e.Node == null)
            {
                return;
            }
            TreeNode selectedNode = e.Node;
            // The return value, which reports a device change, is not used here.
            updateDisplayFromSelectedTreeNode(ref selectedNode);
        }

        private void btn_FixNoLocationTracks_Click(object sender, System.EventArgs e)
        {
            // ShowDialog does not dispose the form, so Dispose is called once the modal dialog has
            // closed.
            DLG_FixNoLocationTracks localfrmNoLocationTracks = new DLG_FixNoLocationTracks();
            localfrmNoLocationTracks.ShowDialog();
            localfrmNoLocationTracks.Dispose();

            // This dialog's count is refreshed through the label event, so zero shows as blank.
            // The handlers below set their label text directly, so zero shows as "0".
            updateLablesFromEvent?.Invoke();
        }

        private void btn_FixMisMatchMetatag_Click(object sender, System.EventArgs e)
        {
            DLG_FixMismatchMetadata localfrmMismatchMetadata = new DLG_FixMismatchMetadata();
            localfrmMismatchMetadata.ShowDialog();
            localfrmMismatchMetadata.Dispose();
            // The count is recomputed after the dialog closes, so Label15 reflects the fixes the
            // user just made.
            DLG_FixMismatchMetadata.updateMismatchMetadataCount();
            Label15.Text = DLG_FixMismatchMetadata.MismatchMetaDataCount.ToString();
        }

        private void btn_FixBetterMetaTags_Click(object sender, System.EventArgs e)
        {
            DLG_BetterMetaTags localfrmBetterTagData = new DLG_BetterMetaTags();
            localfrmBetterTagData.ShowDialog();
            localfrmBetterTagData.Dispose();
            // Label23 gets the dialog's recomputed count instead of the value from basicAnalysis.
            DLG_BetterMetaTags.updateBetterMetaTagsCount();
            Label23.Text = DLG_BetterMetaTags.BetterMetaTagsCount.ToString();
        }

        private void btn_FixDuplicateTracks_Click(object sender, System.EventArgs e)
        {
            DLG_FixDuplicateTracks localfrmDuplicates = new DLG_FixDuplicateTracks();
            localfrmDuplicates.ShowDialog();
            localfrmDuplicates.Dispose();
            // The count is recomputed after the dialog closes, so Label17 reflects any tracks the
            // user removed in it.
            DLG_FixDuplicateTracks.updateDuplicateTrackCount();
            Label17.Text = DLG_FixDuplicateTracks.DuplicateTrackCount.ToString();
        }



        private void btn_FixLostTracks_Click(object sender, System.EventArgs e)
        {
            //FOR SCAN/FIX LOST TRACKS
            DLG_FixLostTracks localfrmScanFix = new DLG_FixLostTracks();
            localfrmScanFix.ShowDialog();
            localfrmScanFix.Dispose();
            // Label18 is refreshed from the dialog's own count instead of the folder-track list
            // used by delegate_updateLablesFromEvent.
            DLG_FixLostTracks.updateLostTracksCount();
            Label18.Text = DLG_FixLostTracks.LostTracksCount.ToString();
        }

        private void btn_FixOnlyOnIPodTracks_Click(object sender, System.EventArgs e)
        {
            // No count or label is refreshed after this dialog closes.
            DLG_FixOnlyOnIPodTracks frmOnlyOniPodTracks = new DLG_FixOnlyOnIPodTracks();
            frmOnlyOniPodTracks.ShowDialog();
            frmOnlyOniPodTracks.Dispose();
        }

        private void btn_FixPlaylistsOnlyOnIPod_Click(object sender, System.EventArgs e)
        {
            // No count or label is refreshed after this dialog closes either.
            DLG_FixPlaylistsOnIPod localfrmPlaylistsOnlyOnIPod = new DLG_FixPlaylistsOnIPod();
            localfrmPlaylistsOnlyOnIPod.ShowDialog();
            localfrmPlaylistsOnlyOnIPod.Dispose();
        }

        private void btn_FixTracksWithoutArt_Click(object sender, System.EventArgs e)
        {
            DLG_FixNoArtTracks localfrmNoAlbumArt = new DLG_FixNoArtTracks();
            localfrmNoAlbumArt.ShowDialog();
            localfrmNoAlbumArt.Dispose();
            // The count is not recomputed first; the label shows whatever the dialog left in its
            // static field.
            Label22.Text = DLG_FixNoArtTracks.TracksWithoutAlbumArtCount.ToString();
        }

        private void PreferencesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            My.MyProject.Forms.DLG_Preferences.ShowDialog();
        }

        private void RemoveFolderSourceToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
            // Selected rows map to data sources by index. Only folder sources are removed, and
            // library or device rows in the selection are ignored.
            foreach (int i in lv_connectedIPods.SelectedIndices)
            {
                TrackDataSource selectedTDS = (TrackDataSource)GlobalVars.trackDataSources[i];
                if (selectedTDS.isFolder)
                {
                    // Removes by object, using the same FolderData instance that
                    // updateOverviewDisplay put into DataObject.
                    GlobalVars.folderList.Remove(selectedTDS.DataObject);
                }
            }
            // Rebuilds the source list so that row indexes and trackDataSources line up again.
            updateOverviewDisplay();
        }

        private void ComboBox2_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            updateInspector();
        }

        private void updateInspector()
        {
            // Returns without doing anything until analysis has loaded the library tracks, so
            // selecting a source earlier shows nothing.
            if (GlobalVars.iTunesLibraryTracks == null)
            {
                return;
            }

            ListView1.Items.Clear();
            // The combo box index is used directly as an index into trackDataSources, which holds
            // because the combo box is bound to a copy of that list.
            TrackDataSource selectedTDS = (TrackDataSource)GlobalVars.trackDataSources[ComboBox2.SelectedIndex];
            if (selectedTDS.isITunes)
            {
                int i = 0;
                for (i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
                {
                    itLibTrack lilTS = GlobalVars.iTunesLibraryTracks[i];
                    ListViewItem lilTC = new ListViewItem(lilTS.itTrackData.Name);
                    lilTC.SubItems.Add(lilTS.itTrackData.Artist);
                    lilTC.SubItems.Add(lilTS.itTrackData.Album);
                    // The library rating is shown as the raw value, without the division by 20
                    // used in the other views.
                    lilTC.SubItems.Add(Convert.ToString(lilTS.itTrackData.Rating));
                    lilTC.SubItems.Add(lilTS.itTrackData.Genre);
                    lilTC.SubItems.Add(Convert.ToString(lilTS.itTrackData.PlayedCount));
                    lilTC.Tag = lilTS;
                    ListView1.Items.Add(lilTC);
                }
            }
            if (selectedTDS.isFolder)
            {
                FolderData localFolderData = (FolderData)selectedTDS.DataObject;
                // trackPaths stays null until the folder scan has reached this folder, so an
                // unscanned folder lists nothing.
                if (localFolderData.trackPaths == null)
                {
                    return;
                }
                int i = 0;
                for (i = 0; i <= localFolderData.trackPaths.Length - 1; i++)
                {
                    try
                    {
                        // Tags are read from disk again each time the source is selected. A file
                        // that fails to open is left out.
                        var localSong = TagLib.File.Create(localFolderData.trackPaths[i]);
                        ListViewItem lilTC = new ListViewItem(localSong.Tag.Title);
                        lilTC.SubItems.Add(localSong.Tag.FirstPerformer);
                        lilTC.SubItems.Add(localSong.Tag.Album);
                        // Folder files have no rating, so that column is blank, and no play count
                        // is added.
                        lilTC.SubItems.Add("");
                        lilTC.SubItems.Add(localSong.Tag.FirstGenre);
                        lilTC.Tag = localFolderData.trackPaths[i];
                        ListView1.Items.Add(lilTC);
                    }
                    catch (Exception ex)
                    {
                        //Do Nothing
                    }
                }
            }
            if (selectedTDS.isIPod)
            {
                PodObject localPodObject = (PodObject)selectedTDS.DataObject;
                int i = 0;
                for (i = 0; i <= localPodObject.podDatabase.trackData.Length - 1; i++)
                {
                    PodTrack localPodTrack = localPodObject.podDatabase.trackData[i];
                    ListViewItem lilTC = new ListViewItem(localPodTrack.Name);
                    lilTC.SubItems.Add(localPodTrack.Artist);
                    lilTC.SubItems.Add(localPodTrack.Album);
                    // Stars are divided by 20 as in the playlist view, so 100 shows as 5.
                    lilTC.SubItems.Add((Convert.ToString(localPodTrack.Stars / 20.0)));
                    lilTC.SubItems.Add(localPodTrack.Genre);
                    lilTC.SubItems.Add((Convert.ToString(localPodTrack.playCount)));
                    lilTC.Tag = localPodTrack;
                    ListView1.Items.Add(lilTC);
                }
            }
        }

        private void MainWindow_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The temporary folder is deleted recursively when the window closes. A failure is
            // ignored so closing is not blocked.
            if (Directory.Exists(GlobalVars.tempFileFolderLocation))
            {
                try
                {
                    Directory.Delete(GlobalVars.tempFileFolderLocation, true);
                }
                catch (Exception ex)
                {
                    //Do nothing
                }
            }
        }


        private void ExitToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
            // Close raises FormClosing, so the temporary folder is cleaned up on this path too.
            this.Close();
        }

        private void btn_CancelFolderScan_Click(object sender, System.EventArgs e)
        {
            // The scan thread reads this flag only between folders, so the scan stops after the
            // current folder finishes.
            GlobalVars.cancelFolderScan = true;
        }

        private void btn_autoAssignRatings_Click(object sender, System.EventArgs e)
        {
            DLG_AutoAssignRatings localfrm = new DLG_AutoAssignRatings();
            localfrm.ShowDialog();
            localfrm.Dispose();
            // The count is recomputed after the dialog, and Label3 then shows it, including "0".
            DLG_AutoAssignRatings.updateTracksWithoutRatingsCount();
            Label3.Text = DLG_AutoAssignRatings.tracksWithoutRatingsCount.ToString();
        }
    }
}
