using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace metaIPod.Tests
{
    /// <summary>
    /// A stand-in iTunes library file in a temporary folder, tagged WAV files beside it, and the
    /// program's shared state reset, so that each test starts as the program does.
    /// </summary>
    public class TestLibrary : IDisposable
    {
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "metaIPodTest-" + Guid.NewGuid().ToString("N"));

        public string LibraryFile { get { return Path.Combine(Folder, "iTunes Music Library.xml"); } }

        public TestLibrary()
        {
            Directory.CreateDirectory(Folder);
            Environment.SetEnvironmentVariable("METAIPOD_ITUNES_LIBRARY", LibraryFile);
            Environment.SetEnvironmentVariable("METAIPOD_IPHONE_ROOT", null);
            ITunesLibInterface.itApp = null;
            GlobalVars.itunesLibInterface = null;
            GlobalVars.iTunesLibraryTracks = null;
            GlobalVars.myMusicTrackList = null;
            GlobalVars.folderList.Clear();
            GlobalVars.iPodList.Clear();
            GlobalVars.globalFolderTracks.Clear();
            GlobalVars.itTracksWithoutLocation.Clear();
            GlobalVars.cancelFolderScan = false;
            GlobalVars.scanForLostTracksEnabled = true;
        }

        /// <summary>Writes the library file: the given track and playlist elements in a library element.</summary>
        public void Write(string elements)
        {
            File.WriteAllText(LibraryFile, "<library>" + elements + "</library>");
        }

        /// <summary>The tracks of the library file as it is now.</summary>
        public static iTunesLib.IITFileOrCDTrack[] Tracks()
        {
            var app = new iTunesLib.iTunesAppClass();
            return Enumerable.Range(1, app.LibraryPlaylist.Tracks.Count).Select(i => (iTunesLib.IITFileOrCDTrack)app.LibraryPlaylist.Tracks[i]).ToArray();
        }

        /// <summary>Writes a short WAV file with the given tags under the test folder and returns its path.</summary>
        public string Song(string relativePath, string title, string artist, string album)
        {
            string path = Path.Combine(Folder, relativePath);
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            using (var w = new BinaryWriter(File.Create(path)))
            {
                byte[] samples = new byte[800];
                w.Write("RIFF".ToCharArray()); w.Write(36 + samples.Length); w.Write("WAVE".ToCharArray());
                w.Write("fmt ".ToCharArray()); w.Write(16); w.Write((short)1); w.Write((short)1);
                w.Write(8000); w.Write(8000); w.Write((short)1); w.Write((short)8);
                w.Write("data".ToCharArray()); w.Write(samples.Length); w.Write(samples);
            }
            using (TagLib.File file = TagLib.File.Create(path))
            {
                file.Tag.Title = title;
                file.Tag.Performers = new[] { artist };
                file.Tag.Album = album;
                file.Save();
            }
            return path;
        }

        /// <summary>Opens MainWindow as MyApplication does, on this library.</summary>
        public MainWindow Start()
        {
            MainWindow window = My.MyProject.Forms.MainWindow;
            window.Show();
            Application.DoEvents();
            return window;
        }

        /// <summary>
        /// Points the My Music Folder source at the test folder, clicks Start Analyzing and waits
        /// until the analysis and the folder scan are done.
        /// </summary>
        public void Analyze(MainWindow window)
        {
            ((FolderData)GlobalVars.folderList[0]).path = Folder;
            window.btn_StartAnalyzing.PerformClick();
            WaitFor(() => window.btn_FixNoLocationTracks.Enabled && (!GlobalVars.scanForLostTracksEnabled || GlobalVars.myMusicTrackList != null && !window.btn_CancelFolderScan.Visible));
        }

        /// <summary>Acts on the next dialog of type T (that the filter takes, if one is given) once ShowDialog shows it.</summary>
        public static void WhenShown<T>(Action<T> act, Func<T, bool> which = null) where T : Form
        {
            var timer = new System.Windows.Forms.Timer();
            timer.Interval = 50;
            timer.Tick += delegate
            {
                T form = Application.OpenForms.OfType<T>().LastOrDefault(f => f.Visible && f.Modal && (which == null || which(f)));
                if (form != null)
                {
                    timer.Dispose();
                    act(form);
                }
            };
            timer.Start();
        }

        /// <summary>
        /// Picks the file in the next open-file dialog as a person would: its name typed, then Open.
        /// The dialog shows an empty folder, as closing it while it makes thumbnails of the images
        /// in view (or opening it on a folder that is gone) can hang Mono; until it shows, the last
        /// modal form may still be the one that opens it.
        /// </summary>
        public static void PickFile(OpenFileDialog dialog, string file)
        {
            dialog.InitialDirectory = Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(file), "empty")).FullName;
            WhenShown<Form>(f =>
            {
                Button open = f.Controls.OfType<Button>().FirstOrDefault(b => b.Text == "Open");
                if (open == null)
                {
                    PickFile(dialog, file);
                    return;
                }
                AllControls(f).OfType<ComboBox>().First(c => c.Text == dialog.FileName).Text = file;
                open.PerformClick();
            });
        }

        static IEnumerable<Control> AllControls(Control parent)
        {
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(AllControls(c)));
        }

        /// <summary>Writes a small image of the given size and format (through a FileStream, as GDI+ takes no backslashes).</summary>
        public static string Image(string path, int width, int height, ImageFormat format)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            using (var bitmap = new Bitmap(width, height))
            using (FileStream file = File.Create(path))
                bitmap.Save(file, format);
            return path;
        }

        /// <summary>Raises a control's event as a user's action does, through its protected On method (e.g. "OnDoubleClick").</summary>
        public static void Raise(Control control, string onEvent)
        {
            control.GetType().GetMethod(onEvent, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { EventArgs.Empty });
        }

        /// <summary>Pumps the message loop until the condition holds (or fails after 20 seconds).</summary>
        public static void WaitFor(Func<bool> condition)
        {
            DateTime end = DateTime.Now.AddSeconds(20);
            while (!condition())
            {
                Assert.True(DateTime.Now < end, "timed out");
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        public void Dispose()
        {
            // Windows a failed test left open would disturb the next tests.
            foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
            {
                form.Close();
            }
            try { Directory.Delete(Folder, true); } catch (IOException) { }
        }
    }
}
