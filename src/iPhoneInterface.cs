/*
 * Connects to an iPhone through PodPhone.iPhone. On each connection it copies the phone's iTunesDB
 * into GlobalVars.tempFileFolderLocation, parses it and its artwork into a PodObject, adds that to
 * GlobalVars.iPodList and raises iPhoneFound. The phone handle and the isJailbreaked flag are
 * static. As a result, the static copy helpers need an instance to have been constructed first,
 * and they follow whichever root completeFilesFromPhone last detected. Disconnection only resets
 * the connection flags and raises iPhoneIsDisconnected.
 */
using System;
using System.IO;

namespace metaIPod
{


	public class IPhoneInterface
	{

		#region Events
        public delegate void iPhoneFoundEventHandler();
		public event iPhoneFoundEventHandler iPhoneFound;
		protected virtual void OniPhoneFound()
		{
			if (iPhoneFound != null)
			    iPhoneFound();
		}

		public delegate void iPhoneIsNowConnectedEventHandler();
		public event iPhoneIsNowConnectedEventHandler iPhoneIsNowConnected;
		public void AfterIPhoneIsConnected()
		{
		}

		public delegate void iPhoneIsDisconnectedEventHandler();
	    public event iPhoneIsDisconnectedEventHandler iPhoneIsDisconnected;
		#endregion

		#region Constructors

        /// <summary>
        /// _iPhoneIsConnected starts true, so the first connection raises only iPhoneFound.
        /// iPhoneIsNowConnected fires only for a connection that follows a disconnect.
        /// </summary>
        public IPhoneInterface()
        {
            _iPhoneIsConnected = true;
            iTunesDBisLoaded = false;
            // The phone object calls back OnPodConnected and OnPodDisconnected. Because _phone is
            // static, creating another IPhoneInterface replaces it for every instance.
            _phone = new PodPhone.iPhone(new PodPhone.ConnectEventHandler(OnPodConnected), new PodPhone.ConnectEventHandler(OnPodDisconnected));
        }

		#endregion

		#region Methods

        #region Private

        /// <summary>
        /// Set by completeFilesFromPhone. While it is true, copyFromPhone and
        /// copyFromPhoneWithOffset rewrite their source paths under GlobalVars.rootFromJailbreak.
        /// </summary>
        public static bool isJailbreaked = false;
        private static PodPhone.iPhone _phone;
        private bool _iPhoneIsConnected;

        public bool iTunesDBisLoaded;

        private void OnPodConnected(object o, PodPhone.ConnectEventArgs e)
        {
            PodObject thisPod = new PodObject();
            thisPod.isIPhone = true;

            // If no iTunesDB could be copied, nothing is parsed or added, and a dialog is shown
            // instead.
            if (completeFilesFromPhone())
            {
                SplashScreen1.updateStatusText("Beginning iPhone Database Scan...");
                //  Do the scans
                PodDBParser Parser = new PodDBParser();
                Parser.ScanIPod(ref thisPod);

                SplashScreen1.updateStatusText("Beginning iPhone Artwork Scan...");
                ArtworkDBParser artworkParser = new ArtworkDBParser();
                try
                {
                    // Artwork failures are ignored and the pod is still added.
                    artworkParser.getPodArtworkData(ref thisPod);
                }
                catch (Exception se) { }
                
                // Copies the static flag onto the pod so it keeps this connection's value even
                // after a later connection changes the flag.
                thisPod.isJailbreaked = isJailbreaked;

                GlobalVars.iPodList.Add(thisPod);

                ////  Call the event
              
                OniPhoneFound();

                if (!_iPhoneIsConnected)
                {
                    _iPhoneIsConnected = true;
                    if (iPhoneIsNowConnected != null)
                        iPhoneIsNowConnected();
                }
            }
            else 
            {
                metaIPod.My.MyProject.Forms.DLG_couldNotFindITunesDB.ShowDialog();
            }
        }

        private void OnPodDisconnected(object o, PodPhone.ConnectEventArgs e)
        {
            _iPhoneIsConnected = false;
            iTunesDBisLoaded = false;
            if (iPhoneIsDisconnected != null)
                iPhoneIsDisconnected();
        }

        /// <summary>
        /// Tries to copy the iTunesDB directly from iPhone
        /// </summary>
        /// <returns>Returns whether the iTunesDB was found on the phone and copied into the temp directory</returns>
        private bool completeFilesFromPhone()
        {
            //  iPhone-specific initialization
            isJailbreaked = false;

            // delete any current iTunesDB
            if (File.Exists(GlobalVars.tempFileFolderLocation + "iTunesDB"))
            {
                // Deleting the old copy first ensures a database left over from an earlier phone
                // is not parsed when neither path is found.
                File.Delete(GlobalVars.tempFileFolderLocation + "iTunesDB");
            }
            
            //  check to see if we can see the iTunesDB

            if (_phone.Exists("/iTunes_Control/iTunes/iTunesDB"))
            {
                //  if so, copy it into the temp directory (no iPhone parsing necessary)
                System.IO.Directory.CreateDirectory(GlobalVars.tempFileFolderLocation);

                // The standard path is tried before the jailbreak root. isJailbreaked is still
                // false at this point, so copyFromPhone uses the path exactly as given.
                copyFromPhone("/iTunes_Control/iTunes/iTunesDB", GlobalVars.tempFileFolderLocation +
                    "iTunesDB");

                return true;
            }
            else if (_phone.Exists(GlobalVars.rootFromJailbreak + "/iTunes_Control/iTunes/iTunesDB"))
            {
                //  if so, copy it into the temp directory (no iPhone parsing necessary)
                System.IO.Directory.CreateDirectory(GlobalVars.tempFileFolderLocation);

                copyFromPhone(GlobalVars.rootFromJailbreak + "/iTunes_Control/iTunes/iTunesDB", GlobalVars.tempFileFolderLocation + "iTunesDB");
                // Until the next connection resets it, this static flag makes every later
                // copyFromPhone call prefix the jailbreak root.
                isJailbreaked = true;
                return true;
            }
            else return false;
            
        }

        public static bool copyFromPhone(string sourceOnPhone, string destinationOnComputer)
        {
            // For jailbroken phones, ':' is replaced with '/' and the root is prepended; for
            // example ':a:b' becomes rootFromJailbreak + '/a/b'.
            if (isJailbreaked)
                sourceOnPhone = GlobalVars.rootFromJailbreak + sourceOnPhone.Replace(":", "/");

            byte[] buffer = new byte[8192];
            // An existing destination is deleted first. If that delete fails, the method returns
            // false without touching the phone.
            if (File.Exists(destinationOnComputer))
            {
                try
                {
                    File.Delete(destinationOnComputer);
                }
                catch (Exception ex) 
                {
                    return false;
                }
            }

            if (_phone.Exists(sourceOnPhone))
            {
                PodPhone.iPhoneFile file = PodPhone.iPhoneFile.OpenRead(_phone, sourceOnPhone);

                FileStream newFile = File.OpenWrite(destinationOnComputer);
                try
                {
                    // Copies in 8192-byte chunks until Read returns 0. finally closes both files
                    // even if a read or write throws.
                    int read = file.Read(buffer, 0, buffer.Length);

                    while (read > 0)
                    {
                        newFile.Write(buffer, 0, read);
                        read = file.Read(buffer, 0, buffer.Length);
                    }
                }
                finally
                {
                    file.Close();
                    newFile.Close();
                }

                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Returns a new array of thisLength bytes read from thisOffset. If the source does not
        /// exist, or the single Read returns fewer bytes, the unfilled part stays zero.
        /// </summary>
        public static byte[] copyFromPhoneWithOffset(string sourceOnPhone, int thisOffset, int thisLength)
        {
            if (isJailbreaked)
                sourceOnPhone = GlobalVars.rootFromJailbreak + sourceOnPhone.Replace(":", "/");

            byte[] returnBytes = new byte[thisLength];
            if (_phone.Exists(sourceOnPhone))
            {
                PodPhone.iPhoneFile file;
                _phone.SetCurrentDirectory("");
                file = PodPhone.iPhoneFile.OpenRead(_phone, sourceOnPhone);
                try
                {
                    file.Seek(thisOffset, SeekOrigin.Begin);
                    file.Read(returnBytes, 0, thisLength);
                    file.Flush();
                }
                finally
                {
                    file.Close();
                }
            }

            return returnBytes;
        }

        #endregion

		#endregion
	}

}
