/*
 * Reads an iPod iTunesDB file into the track and playlist arrays of a PodObject's podDatabase.
 * ScanIPod opens the file and reads the top header, then walks each section: track lists go to
 * parseMHIT, playlist lists to parseMHYP, and other sections are skipped by their total length.
 * Both parsers take their record count from an array that ScanIPod pre-sizes on podDatabase, then
 * replace that array with the parsed one. All methods share dbReader, so they must run in file
 * order, and OnDBScanComplete fires only after a scan finishes without an exception.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.IO;
// Variables

namespace metaIPod
{

	// For outputting a song array
	public class PodDBParser
	{
		/// <summary>
		/// Shared cursor for every read; set in ScanIPod.
		/// </summary>
		private BinaryReader dbReader;
		private FileStream dbFileStream;
		private bool scanning;
		
		public delegate void OnDBScanCompleteEventHandler();
		
		/// <summary>
		/// Raised synchronously at the end of ScanIPod, only when no exception escaped.
		/// </summary>
		public event OnDBScanCompleteEventHandler OnDBScanComplete;
		
		public PodDBParser()
		{
			this.scanning = false;
		}
		
		/// <summary>
		/// Throws if a count read from the file exceeds the bytes left, since each counted record
		/// takes at least one byte; with 50 bytes left, a count of 51 throws.
		/// </summary>
		private uint checkCount(uint count)
		{
			Stream dbStream = this.dbReader.BaseStream;
			if (count > dbStream.Length - dbStream.Position)
			{
				throw new InvalidDataException("Record count exceeds remaining iTunesDB data.");
			}
			return count;
		}
		
		// Function returns a string for title,album name, artist, etc.  Remember that strings are given as UTF-16 LE. (0100)
		private string CharStrOut(int lengthStr)
		{
			string tempCharStr = "";
			double ii;
			// Reads lengthStr/2 UTF-16 code units: 10 bytes give loopTo 4 and 5 units, 0 gives
			// loopTo -1 and an empty string, and an odd 5 gives loopTo 1.5 and 2 units.
			double loopTo = (double) lengthStr / 2 - 1;
			for (ii = 0.0; ii <= loopTo; ii++)
			{
				tempCharStr += Conversions.ToString(Strings.ChrW(dbReader.ReadUInt16()));
			}
			return tempCharStr;
		}
		
		// Function returns a string for "system query times" which are used in the iTunes Page, takes milliseconds only.
		private string SystemTime(long longTimeMillis)
		{
			int Hours = 0;
			
			//'Initialize variables
			string strTime = "";
			
			Hours = 0;
			// Formats milliseconds as M:SS, or as H:MM:SS from 60 minutes on; minutes are
			// zero-padded only in the hour form, and sub-second remainders are dropped. Example:
			// 292000 gives 4:52; 3725000 gives 62 minutes, so "1:" then "02:" then "05", making
			// 1:02:05.
			int Minutes = checked((int) Math.Round(Math.Floor((double) longTimeMillis / 60000)));
			if (Minutes > 59)
			{
				Hours = checked((int) Math.Round(Math.Floor((double) Minutes / 60)));
				strTime = Conversions.ToString(Hours) + ":";
				Minutes %= 60;
				if (Minutes < 10)
				{
					strTime = strTime + "0" + Minutes.ToString() + ":";
				}
				else
				{
					strTime = strTime + Minutes.ToString() + ":";
				}
			}
			// Removing the millisecond remainder leaves whole seconds within the minute: 125400
			// gives 5400 - 400 = 5000, then 5.
			double tempSeconds = (longTimeMillis % 60000) - (longTimeMillis % 60000) % 1000;
			tempSeconds /= 1000;
			
			string strSecond;
			if (tempSeconds < 10)
			{
				strSecond = "0" + Conversions.ToString(tempSeconds);
			}
			else
			{
				strSecond = Conversions.ToString(tempSeconds);
			}
			if (Hours == 0)
			{
				strTime = strTime + Conversions.ToString(Minutes) + ":" + strSecond;
			}
			else
			{
				strTime += strSecond;
			}
			return strTime;
		}
		
		/// <summary>
		/// Reads the next 8 bytes and joins their hex forms; Conversion.Hex adds no leading zero,
		/// so bytes 0x0A and 0xFF give "AFF", and the result is 8 to 16 characters.
		/// </summary>
		private string hexChecksum()
		{
			string tempStr = "";
			checked
			{
				int n = 0;
				do
				{
					tempStr += Conversion.Hex(this.dbReader.ReadByte());
					n++;
				} while (n <= 7);
				return tempStr;
			}
		}
		
		/// <summary>
		/// Parses one track record per slot in the pre-sized trackData: a 120-byte fixed header,
		/// then mhodCount typed sub-records. The new arrays hold one spare slot at the end, left
		/// null or 0.
		/// </summary>
		private void parseMHIT(ref PodObject thisPod)
		{
			checked
			{
				string mhliString;
				
				int numOfSongs = thisPod.podDatabase.trackData.Length;
				uint[] trackIDs = new uint[checked(numOfSongs + 1)];
				PodTrack[] tracks = new PodTrack[checked(numOfSongs + 1)];
				int ii = 0;
				int loopTo = checked(numOfSongs - 1);
				for (ii = 0; ii <= loopTo; ii++)
				{
					tracks[ii] = new PodTrack();
					mhliString = new string(this.dbReader.ReadChars(4));
					//' Chunk = mhit
					int mhliHeaderLength = checked((int) this.dbReader.ReadUInt32());
					int mhliChunkLength = checked((int) this.dbReader.ReadUInt32());
					int mhodCount = checked((int) this.dbReader.ReadUInt32());
					
					tracks[ii].TrackIDNum = checked((int) this.dbReader.ReadUInt32());
					trackIDs[ii] = checked((uint) tracks[ii].TrackIDNum);
					
					int mhliUnknownLongArea_time_add_mod_create = checked((int) this.dbReader.ReadUInt32());
					int mhliSetTimeMark = checked((int) this.dbReader.ReadUInt32());
					this.dbReader.ReadBytes(3);
					
					tracks[ii].Stars = this.dbReader.ReadByte();
					
					this.dbReader.ReadBytes(4);
					tracks[ii].byteSize = checked((int) this.dbReader.ReadUInt32());
					// Dividing by 1048576 gives the size in MiB, rounded. Example: 5242880 bytes
					// gives 5.
					tracks[ii].Size = checked((int) Math.Round(tracks[ii].byteSize / 1048576.0));
					
					tracks[ii].timeInMillis = this.dbReader.ReadUInt32();
					// Rounded to whole seconds before formatting, so 292400 ms becomes 292 s and
					// Time shows 4:52.
					tracks[ii].timeInSeconds = checked((long) Math.Round((double) tracks[ii].timeInMillis / 1000));
					//'Now it is time to build the form a person would expect it as.. (4:52)
					tracks[ii].Time = this.SystemTime(checked(tracks[ii].timeInSeconds * 1000L));
					
					tracks[ii].TrackNumberInAlbum = checked((int) this.dbReader.ReadUInt32());
					tracks[ii].TotalTracksInAlbum = checked((int) this.dbReader.ReadUInt32());
					
					tracks[ii].Year = this.dbReader.ReadUInt32();
					tracks[ii].bitrate = checked((int) this.dbReader.ReadUInt32());
					this.dbReader.ReadBytes(20);
					//' 20 bytes set to null, do not know
					
					tracks[ii].playCount = checked((int) this.dbReader.ReadUInt32());
					this.dbReader.ReadBytes(20);
					//' 20 bytes set to null, do not know
					
					tracks[ii].dateAdded = new DateTime(1904, 1, 1, 0, 0, 0, 0).AddSeconds(this.dbReader.ReadUInt32());
					
					this.dbReader.ReadBytes(4);
					
					tracks[ii].songID = this.dbReader.ReadUInt64();
					this.dbReader.ReadBytes(checked(mhliHeaderLength - 120));
					
					
					//''Set blank variables
					tracks[ii].Album = "Unknown Album";
					tracks[ii].Artist = "Unknown Artist";
					tracks[ii].Name = "Unknown Name";
					tracks[ii].Genre = "Unknown Genre";
					tracks[ii].Filetype = "Unknown Type";
					
					//' Recieves Title, Artist, Album, Genre, Filetype, Comment, TimeAdd, TimeMod, DevPath
					int jj = 0;
					int loopTo1 = checked(mhodCount - 1);
					for (jj = 0; jj <= loopTo1; jj++)
					{
						mhliString = new string(this.dbReader.ReadChars(4));
						//' mhod - title is first stinger
						int mhodHeaderLength = checked((int) this.dbReader.ReadUInt32());
						int mhodTotalLength = checked((int) this.dbReader.ReadUInt32());
						int mhodType = checked((int) this.dbReader.ReadUInt32());
						// Types below 7 are string records: the 16 bytes already read, 12 skipped,
						// the string's byte length, 8 more skipped, then the UTF-16 text, with
						// nothing skipped after it. Types 7 and up are skipped by total length
						// minus the 16 bytes already read.
						if (mhodType < 7)
						{
							this.dbReader.ReadBytes(12);
							int mhodStrLength = checked((int) this.dbReader.ReadUInt32());
							this.dbReader.ReadBytes(8);
							
							switch (mhodType)
							{
								case 1:
									tracks[ii].Name = this.CharStrOut(mhodStrLength);
									break;
								case 2:
									tracks[ii].FileSource = this.CharStrOut(mhodStrLength);
									break;
								case 3:
									tracks[ii].Album = this.CharStrOut(mhodStrLength);
									break;
								case 4:
									tracks[ii].Artist = this.CharStrOut(mhodStrLength);
									break;
								case 5:
									tracks[ii].Genre = this.CharStrOut(mhodStrLength);
									break;
								case 6:
									tracks[ii].Filetype = this.CharStrOut(mhodStrLength);
									if (tracks[ii].Filetype.Contains("Purchased"))
									{
										tracks[ii].isPurchased = true;
									}
									break;
								default:
									// Other types below 7, that is 0 or negative, have their
									// string bytes skipped unread.
									this.dbReader.ReadBytes(mhodStrLength);
									break;
							}
						}
						else
						{
							this.dbReader.ReadBytes(checked(mhodTotalLength - 16));
						}
					}
					
					// Flags come from ordinal, case-sensitive substring tests on Filetype; the
					// default "Unknown Type" sets none, and a Filetype containing both audio and
					// video sets only isMusic.
					if (tracks[ii].Filetype.Contains("Protected"))
					{
						tracks[ii].isProtected = true;
					}
					else
					{
						tracks[ii].isProtected = false;
					}
					
					if (tracks[ii].Filetype.Contains("audio"))
					{
						tracks[ii].isMusic = true;
					}
					else if (tracks[ii].Filetype.Contains("video"))
					{
						tracks[ii].isVideo = true;
					}
					
				}
				// Both arrays replace the pre-sized trackData together, after every track is read.
				thisPod.podDatabase.trackIDrefArray = trackIDs;
				thisPod.podDatabase.trackData = tracks;
			}

		}

		/// <summary>
		/// Parses one playlist per slot in the pre-sized playlistData: a 21-byte fixed header,
		/// mhodCount sub-records, then one item record per counted track. A nonzero master byte
		/// makes the list's title the PodObject's title; if several lists are marked the last wins,
		/// and one without a title record sets it to null.
		/// </summary>
		private void parseMHYP(ref PodObject thisPod)
		{
			checked
			{
				string mhliString;
				
				int numberOfPlayLists = thisPod.podDatabase.playlistData.Length;
				PodPlaylist[] playlists = new PodPlaylist[checked(numberOfPlayLists + 1)];
				
				int ii = 0;
				int loopTo = checked(numberOfPlayLists - 1);
				for (ii = 0; ii <= loopTo; ii++)
				{
					playlists[ii] = new PodPlaylist();
					mhliString = new string(this.dbReader.ReadChars(4));
					//' Playlist Header
					int headerLengthPL = checked((int) this.dbReader.ReadUInt32());
					
					long mhypTotalLength = this.dbReader.ReadUInt32();
					playlists[ii].mhypTotalLength = checked((uint) mhypTotalLength);
					
					long mhodCount = this.dbReader.ReadUInt32();
					// The item count is bounded before it sizes trackIDs, which again gets one
					// spare slot.
					long mhypPlaylistItemCountTotalCount = this.checkCount(this.dbReader.ReadUInt32());
					playlists[ii].mhypPlaylistItemCount = checked((uint) mhypPlaylistItemCountTotalCount);
					
					playlists[ii].isMasterList = this.dbReader.ReadByte();
					
					this.dbReader.ReadBytes(checked(headerLengthPL - 21));
					
					playlists[ii].trackIDs = new uint[checked((long) (mhypPlaylistItemCountTotalCount + 1))];
					int kk = 0;
					long loopTo1 = mhodCount - 1;
					for (kk = 0; kk <= loopTo1; kk++)
					{
						mhliString = new string(this.dbReader.ReadChars(4));
						int mhypHeaderLength = checked((int) this.dbReader.ReadUInt32());
						int mhypChunkLength = checked((int) this.dbReader.ReadUInt32());
						int mhypType = checked((int) this.dbReader.ReadUInt32());
						if (mhypType == 1)
						{
							// Title records have 40 bytes before the text, so its length is the
							// chunk length minus 40; a 60-byte chunk yields 20 bytes, 10
							// characters.
							this.dbReader.ReadBytes(24);
							//' 24 more bytes to change the string byte location forwards by 16 bytes from elsewhere
							playlists[ii].title = this.CharStrOut(checked(mhypChunkLength - 40));
						}
						else
						{
							this.dbReader.ReadBytes(checked(mhypChunkLength - 16));
						}
						
					}
					int jj = 0;
					loopTo1 = checked((long) (mhypPlaylistItemCountTotalCount - 1));
					for (jj = 0; jj <= loopTo1; jj++)
					{
						// The four tag bytes are read here as a uint32 rather than as chars;
						// either way the reader advances 4 bytes.
						mhliString = Conversions.ToString(this.dbReader.ReadUInt32());
						//' Chunk = mhip
						int mhipHeaderLength = checked((int) this.dbReader.ReadUInt32());
						int mhipChunkLength = checked((int) this.dbReader.ReadUInt32());
						int mhipType = checked((int) this.dbReader.ReadUInt32());
						this.dbReader.ReadBytes(8);
						playlists[ii].trackIDs[jj] = this.dbReader.ReadUInt32();
						// The skip uses the chunk length, so everything in the record after the 28
						// bytes read is passed over.
						this.dbReader.ReadBytes(checked(mhipChunkLength - 28));
					}
					
					if (playlists[ii].isMasterList != 0)
					{
						thisPod.title = playlists[ii].title;
					}
				}
				thisPod.podDatabase.playlistData = playlists;
			}

		}
		
		// Parse the iTunesDB into the device's track and playlist data
		public void ScanIPod(ref PodObject thisPod)
		{
			// Opening happens outside the try, so a missing file throws to the caller with no
			// stream to close and no event raised.
			if (thisPod.isIPhone)
			{
				this.dbFileStream = new FileStream(GlobalVars.tempFileFolderLocation + "iTunesDB", FileMode.Open, FileAccess.Read);
			}
			else
			{
				this.dbFileStream = new FileStream(thisPod.driveInfo.RootDirectory.ToString() + "iPod_Control\\iTunes\\iTunesDB", FileMode.Open, FileAccess.Read);
			}
			
			try
			{
				this.dbReader = new BinaryReader(this.dbFileStream, System.Text.Encoding.UTF8);
			
				string mhliString = new string(this.dbReader.ReadChars(4));
				int mhbdHeaderLength = checked((int) this.dbReader.ReadUInt32());
				thisPod.podDatabase.mhbdTotalSize = this.dbReader.ReadUInt32();
				this.dbReader.ReadBytes(8);
				int mhsdCount = checked((int) this.dbReader.ReadUInt32());
				thisPod.podDatabase.totalMHSDs = checked((uint) mhsdCount);
				// The top header has 24 fixed bytes: tag, header length, total size, 8 skipped
				// bytes and the section count.
				this.dbReader.ReadBytes(checked(mhbdHeaderLength - 24));
				checked
				{
					int loopTo = mhsdCount - 1;
					int i;
					for (i = 0; i <= loopTo; i++)
					{
						mhliString = new string(this.dbReader.ReadChars(4));
						int mhsdHeaderLength = checked((int) this.dbReader.ReadUInt32());
					
						int mhliTotalLength = checked((int) this.dbReader.ReadUInt32());
						int mhliType = checked((int) this.dbReader.ReadUInt32());
						this.dbReader.ReadBytes(checked(mhsdHeaderLength - 16));
						//' padded rest of header bytes
					
						switch (mhliType)
						{
							case 1:
								thisPod.podDatabase.mhsd1TotalSize = checked((uint) mhliTotalLength);
								mhliString = new string(this.dbReader.ReadChars(4));
								int mhsdChunkLength = checked((int) this.dbReader.ReadUInt32());
								// This array only carries the count; parseMHIT reads its Length
								// and replaces it.
								thisPod.podDatabase.trackData = new PodTrack[checked((int) this.checkCount(this.dbReader.ReadUInt32()))];
								this.dbReader.ReadBytes(checked(mhsdChunkLength - 12));
								this.parseMHIT(ref thisPod);
								// continue bypasses the whole-section skip below, since parseMHIT
								// has already consumed the records.
								continue;
							case 2:
								thisPod.podDatabase.mhsd2TotalSize = checked((uint) mhliTotalLength);
								mhliString = new string(this.dbReader.ReadChars(4));
								int mhsdChunkLength2 = checked((int) this.dbReader.ReadUInt32());
								thisPod.podDatabase.playlistData = new PodPlaylist[checked((int) this.checkCount(this.dbReader.ReadUInt32()))];
								this.dbReader.ReadBytes(checked(mhsdChunkLength2 - 12));
								this.parseMHYP(ref thisPod);
								continue;
						}
						// Any other section type is skipped whole: its total length minus the
						// header already read.
						this.dbReader.ReadBytes(checked(mhliTotalLength - mhsdHeaderLength));
					}
				}
			}
			finally
			{
				// The file is closed even when parsing throws; the exception then propagates to
				// the caller.
				this.dbFileStream.Close();
			}
			
			if (this.OnDBScanComplete != null)
				this.OnDBScanComplete();
		}
	}
}
