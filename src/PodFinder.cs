/*
 * Polls the machine's drives on a Windows Forms timer to keep the shared GlobalVars.iPodList in
 * step with attached iPods. A drive counts as an iPod when an iPod_Control\iTunes\iTunesDB file
 * sits at its root. Calling startScan creates the timer. On each tick the drive count is compared
 * with the last one seen, and only on a change do checkForDevices and then checkForRemovedDevices
 * run. Each new drive gets an optional iTunesPrefs write, a database parse and an artwork parse,
 * is added to the list and is announced through iPodFound; drives whose database file has gone are
 * removed and announced through iPodRemoved.
 */
using Microsoft.VisualBasic;using System.Diagnostics;using System;
using System.Collections;
using System.IO;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace metaIPod
{
    public class PodFinder
    {

        #region Variables

        private Timer _searchTimer;

        /// <summary>
        /// The setter moves the Tick subscription from the old timer to the new one, so Tmr_Tick
        /// stays attached only to the current timer. A freshly built delegate can unsubscribe
        /// because delegates with the same target and method compare equal.
        /// </summary>
        private Timer searchTimer
        {
            [DebuggerNonUserCode]
            get
            {
                return _searchTimer;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                EventHandler handler = new EventHandler(Tmr_Tick);
                if (_searchTimer != null)
                    _searchTimer.Tick -= handler;
                
                _searchTimer = value;
                
                if (_searchTimer != null)
                    _searchTimer.Tick += handler;
            }

        }

        /// <summary>
        /// Holds the drive count from the last tick that triggered a scan. Starting at 0 makes the
        /// first tick scan whenever any drive exists.
        /// </summary>
        private int _totalDrives;

        #endregion

        #region Events

        public PodFinder()
        {
            _totalDrives = 0;

        }

        public delegate void iPodFoundEventHandler();

        public event iPodFoundEventHandler iPodFound;
        protected virtual void OniPodFound()
        {

            if (iPodFound != null)
                iPodFound();

        }

        public delegate void iPodRemovedEventHandler();

        public event iPodRemovedEventHandler iPodRemoved;
        protected virtual void OniPodRemoved()
        {
            if (iPodRemoved != null)
                iPodRemoved();
        }

        #endregion

        #region Methods

        /// <summary>
        /// Assigning through the searchTimer setter wires Tick to Tmr_Tick before Start. Because
        /// this is a Windows Forms timer, ticks arrive on the UI thread about every 400 ms.
        /// </summary>
        public void startScan()
        {
            searchTimer = new Timer();
            searchTimer.Interval = 400;
            searchTimer.Start();
        }

        private void checkForDevices()
        {
            checked
            {
                int driveIndex = 0;
                while (driveIndex <= (DriveInfo.GetDrives().Length - 1))
                {
                    // The root string ends in a backslash, such as E:\, so appending the relative
                    // path gives E:\iPod_Control\iTunes\iTunesDB.
                    DriveInfo thisDriveInfo = DriveInfo.GetDrives()[driveIndex];
                    
                    // look for iPod
                    if (File.Exists(thisDriveInfo.RootDirectory.ToString() + "iPod_Control\\iTunes\\iTunesDB")){
                        bool isAlreadyAdded = false;

                        int podIndex = 0;
                        // Duplicates are found by comparing root path strings against every listed
                        // pod. An exception while reading an entry is swallowed, so that entry
                        // simply counts as no match.
                        while (podIndex <= (GlobalVars.iPodList.Count - 1))
                        {
                            try
                            {
                                if (thisDriveInfo.RootDirectory.ToString() == ((PodObject)GlobalVars.iPodList[podIndex]).driveInfo.RootDirectory.ToString())
                                {
                                    isAlreadyAdded = true;
                                }
                            }
                            catch (Exception ex) { }
                            podIndex += 1;
                        }
                        if (!(isAlreadyAdded))
                        {
                            try
                            {
                                // Any exception from here on, including from ScanIPod, abandons
                                // this pod: it is not added, no event fires, and the loop moves on
                                // to the next drive.
                                PodObject thisPod = new PodObject();

                                //  setup parameters

                                thisPod.isIPhone = false;
                                thisPod.driveInfo = thisDriveInfo;

                                //  Do the scans
                                SplashScreen1.updateStatusText("Beginning iPod Database Scan...");

                                //  Try to set disk-use, but if can't, fail silently
                                if (My.MySettings.Default.enableDiskModeHijacking)
                                {
                                    try
                                    {
                                        // This is only attempted when the enableDiskModeHijacking
                                        // setting is on, and its failures are ignored so the scan
                                        // still continues.
                                        setDiskUse_Enabled(ref thisPod);
                                    }
                                    catch (Exception ex)
                                    {
                                    }
                                }

                                PodDBParser Parser = new PodDBParser();
                                Parser.ScanIPod(ref thisPod);

                                //  Try artwork database, but fail silently if artwork database can't be read 
                                try
                                {
                                    ArtworkDBParser artworkParser = new ArtworkDBParser();
                                    // Artwork is optional; if it fails, the pod is still added
                                    // with whatever ScanIPod filled in.
                                    artworkParser.getPodArtworkData(ref thisPod);
                                }
                                catch (Exception ex) { }

                                //  Add the item and call the event
                                GlobalVars.iPodList.Add(thisPod);
                                // Fired after the pod is already in GlobalVars.iPodList, so
                                // handlers can find it there.
                                OniPodFound();
                            }
                            catch (Exception ex)
                            {
                            }
                        }
                    }
                    
                    driveIndex += 1;

                }

            }
        }

        /// <summary>
        /// look for removed iPods
        /// </summary>
        private void checkForRemovedDevices()
        {

            int podIndex = 0;
            checked
            {
                while (podIndex <= (GlobalVars.iPodList.Count - 1))
                {
                    if (!((PodObject)GlobalVars.iPodList[podIndex]).isIPhone)
                    {
                        if (!(File.Exists(((PodObject)GlobalVars.iPodList[podIndex]).driveInfo.RootDirectory + "iPod_Control\\iTunes\\iTunesDB")))
                        {
                            // RemoveAt shifts later entries down, so the index steps back to
                            // re-examine the same slot. With [A, B, C] and A gone, the index goes
                            // 0 to -1 to 0, and B is checked next.
                            GlobalVars.iPodList.RemoveAt(podIndex);
                            podIndex -= 1;
                            // One iPodRemoved event fires per removed entry, after it has left the
                            // list. Entries flagged as iPhones are never removed here.
                            OniPodRemoved();
                        }
                    }
                    podIndex += 1;
                }
            }

        }

        #endregion

        #region Events

        /// <summary>
        /// Whenever the number of drives changes, looks for newly attached iPods
        /// (firing the iPodFound Event) and for removed ones (firing the iPodRemoved Event)
        /// </summary>
        private void Tmr_Tick(object sender, EventArgs e)
        {
            // A scan runs only when the drive count changes, for example from 3 to 4. Additions
            // are handled before removals, and a swap that keeps the count the same triggers
            // nothing.
            if ((_totalDrives != DriveInfo.GetDrives().Length))
            {
                _totalDrives = DriveInfo.GetDrives().Length;

                checkForDevices();

                checkForRemovedDevices();
            }

        }

        #endregion

        #region Disk-Use Functions

        /// <summary>
        /// Reads all of iTunesPrefs one byte at a time until EndOfStreamException. If the byte at
        /// index 31 is not 1, it sets it to 1 and rewrites the whole file. The ref parameter is
        /// only read. Every exception is swallowed, including a missing file or one shorter than 32
        /// bytes, and in those cases nothing is written.
        /// </summary>
        public void setDiskUse_Enabled(ref PodObject thisPod)
        {
            checked
            {
                try
                {
                    //  open file and look for offset
                    FileStream fs = new FileStream(thisPod.driveInfo.RootDirectory.ToString() + @"iPod_Control\iTunes\iTunesPrefs", FileMode.Open, FileAccess.Read);
                    BinaryReader br = new BinaryReader(fs, System.Text.Encoding.UTF8);

                    ArrayList bytesFromFile = new ArrayList();
                    bool keepGoing = true;
                    while (keepGoing)
                    {
                        try
                        {
                            bytesFromFile.Add(br.ReadByte());
                        }
                        catch (EndOfStreamException ex)
                        {
                            keepGoing = false;
                        }
                    }
                    br.Close();
                    fs.Close();

                    //  if not enabled, set the offset
                    if ((byte)bytesFromFile[31] != 1)
                    {
                        bytesFromFile[31] = (byte)1;

                        // FileMode.Create truncates the file, so every byte, changed or not, is
                        // written back in its original order.
                        FileStream newFile = new FileStream(thisPod.driveInfo.RootDirectory.ToString() + @"iPod_Control\iTunes\iTunesPrefs", FileMode.Create, FileAccess.Write);
                        BinaryWriter newStream = new BinaryWriter(newFile, System.Text.Encoding.UTF8);

                        try
                        {
                            int byteIndex = 0;
                            while (byteIndex <= (bytesFromFile.Count - 1))
                            {
                                newStream.Write((byte)bytesFromFile[byteIndex]);
                                byteIndex += 1;
                            }
                        }
                        finally
                        {
                            // finally closes the writer even if a write throws; the outer catch
                            // then swallows the error.
                            newStream.Close();
                            newFile.Close();
                        }
                    }
                }
                catch (Exception ex)
                {
                }
            }
        }

        #endregion

    }

}
