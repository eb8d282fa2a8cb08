/*
 * Reads an iPod ArtworkDB file into PodArtwork and PodImageAlbum objects on a PodObject.
 * getPodArtworkData finds the file, copying it to the temp folder first for an iPhone, and opens
 * one BinaryReader that every parse method advances in turn. It then reads the top header and
 * hands each list section to a parser chosen by its type number. The parsers read strictly in
 * sequence: each consumes its fixed fields and skips the rest of its declared header, so one wrong
 * byte count shifts every later read. Nested methods write into the currentArtwork,
 * currentSubImage and currentAlbum fields, which the caller sets to a fresh object before each
 * call.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.IO;

namespace metaIPod
{
	
	public class ArtworkDBParser
	{
		/// <summary>
		/// The one reader all parse methods share, set in getPodArtworkData; its position is the
		/// only cursor, so methods must run in the file's record order.
		/// </summary>
		private System.IO.BinaryReader artReader;
		/// <summary>
		/// Filled by parseMHLI; assigned to thisPod.podArtwork only after the whole file parses
		/// without an exception.
		/// </summary>
		private PodArtwork[] artworkList;
		/// <summary>
		/// Target of parseListObjects; parseMHLI puts a new PodArtwork here before each call.
		/// </summary>
		private PodArtwork currentArtwork;
		/// <summary>
		/// Target of parseMHNI and parseSubMiniData; a nested record parsed by the recursive call
		/// writes into this same object.
		/// </summary>
		private PodSubImageData currentSubImage;
		/// <summary>
		/// Target of parseMHYIs_listed, set to a new album by parseMHLA before each call.
		/// </summary>
		private PodImageAlbum currentAlbum;
		
		public ArtworkDBParser()
		{
		}
		
		/// <summary>
		/// Bounds a count read from the file before it sizes an array: a negative count, or one
		/// larger than the bytes left, cannot be real, since each record takes at least one byte.
		/// Example: with 100 bytes left, a count of 500 throws InvalidDataException, which
		/// getPodArtworkData catches.
		/// </summary>
		private int checkCount(int count)
		{
			System.IO.Stream artStream = this.artReader.BaseStream;
			if (count < 0 || count > artStream.Length - artStream.Position)
			{
				throw new System.IO.InvalidDataException("Record count exceeds remaining ArtworkDB data.");
			}
			return count;
		}
		
		/// <summary>
		/// Reads 32 fixed bytes, a 4-byte tag and seven uint32 fields, then skips the rest of the
		/// declared header; returns the fifth uint32, the number of list sections that follow.
		/// </summary>
		private int parseMHFDAndGIAL()
		{
			// With the UTF-8 reader, each ASCII tag character takes one byte, so four chars
			// consume four bytes.
			string mhfdString = new string(this.artReader.ReadChars(4));
			int mhfdHeaderLength = checked((int) this.artReader.ReadUInt32());
			int numOfChilds;
			
			int mhfdTotalFileSize = checked((int) this.artReader.ReadUInt32());
			int displayFakeOffset = checked((int) this.artReader.ReadUInt32());
			int displayOffset = checked((int) this.artReader.ReadUInt32());
			numOfChilds = checked((int) this.artReader.ReadUInt32());
			
			int thirdOffset = checked((int) this.artReader.ReadUInt32());
			int fileHash = checked((int) this.artReader.ReadUInt32());
			// A declared header under 32 bytes gives a negative count, ReadBytes throws, and the
			// catch in getPodArtworkData ends the parse.
			this.artReader.ReadBytes(checked(mhfdHeaderLength - 32));
			return numOfChilds;
		}
		
		/// <summary>
		/// Reads a 16-byte section header (tag, header length, a count and a type) and returns the
		/// type, which picks the list parser: 1 images, 2 albums, 3 the list walked by
		/// parseMhlFACES.
		/// </summary>
		private int parseListTypes()
		{
			string mhlsString = new string(this.artReader.ReadChars(4));
			int mhlsHeaderLength = checked((int) this.artReader.ReadUInt32());
			
			int mhlsCount = checked((int) this.artReader.ReadUInt32());
			
			int numOfMiniTypes = checked((int) this.artReader.ReadUInt32());
			
			this.artReader.ReadBytes(checked(mhlsHeaderLength - 16));
			return numOfMiniTypes;
		}
		
		private void parseMHLI()
		{
			string mhliString = new string(this.artReader.ReadChars(4));
			int mhliHeaderLength = checked((int) this.artReader.ReadUInt32());
			int numOfMiniTypes = checked((int) this.artReader.ReadUInt32());
			
			this.artReader.ReadBytes(checked(mhliHeaderLength - 12));
			
			// One slot more than the count is allocated and the loop fills indices 0 to count-1,
			// so the last slot stays null. Example: 3 images give a 4-slot array with index 3
			// null.
			this.artworkList = new metaIPod.PodArtwork[checked(this.checkCount(numOfMiniTypes) + 1)];
			
			int ii = 1;
			int loopTo = numOfMiniTypes;
			for (ii = 1; ii <= loopTo; ii = checked(ii + 1))
			{
				// A new object is needed each time because parseListObjects writes through the
				// shared field and the array keeps the reference.
				this.currentArtwork = new PodArtwork();
				this.parseListObjects();
				this.artworkList[checked(ii - 1)] = this.currentArtwork;
			}
		}
		
		/// <summary>
		/// Reads one image record, a 52-byte fixed header followed by as many sub-records as the
		/// header counts, each into a new PodSubImageData.
		/// </summary>
		private void parseListObjects()
		{
			string mhliString = new string(this.artReader.ReadChars(4));
			uint mhliHeaderLength = this.artReader.ReadUInt32();
			uint mhliTotalLength = this.artReader.ReadUInt32();
			int numOfImageData;
			uint artistDBID;
			uint totalSizeOfOriginalRounded;
			ulong songID;
			System.DateTime originalRecordDate;
			numOfImageData = checked((int) this.artReader.ReadUInt32());
			// Unlike the outer lists, this array is sized exactly to the count, with no spare
			// slot.
			this.currentArtwork.subDatas = new metaIPod.PodSubImageData[this.checkCount(numOfImageData)];
			
			uint miid = this.artReader.ReadUInt32();
			//' Really Need this one
			this.currentArtwork.idNum = checked((int) miid);
			songID = this.artReader.ReadUInt64();
			this.currentArtwork.songID = songID;
			uint unknownID = this.artReader.ReadUInt32();
			artistDBID = this.artReader.ReadUInt32();
			//' uint32_t
			
			this.currentArtwork.rating = checked((int) artistDBID);
			uint setToZero = this.artReader.ReadUInt32();
			// Both dates are uint32 seconds added to the 1904 start value built here; 86400
			// seconds adds one day.
			originalRecordDate = new System.DateTime(1904, 1, 1, 0, 0, 0, 0);
			this.currentArtwork.originalDate = originalRecordDate.AddSeconds(this.artReader.ReadUInt32());
			originalRecordDate = new System.DateTime(1904, 1, 1, 0, 0, 0, 0);
			this.currentArtwork.digitaizedDate = originalRecordDate.AddSeconds(this.artReader.ReadUInt32());
			totalSizeOfOriginalRounded = this.artReader.ReadUInt32();
			this.currentArtwork.sizeOfOriginal = totalSizeOfOriginalRounded;
			//' (actual size of original image file)
			
			this.artReader.ReadBytes(checked((int) (mhliHeaderLength - 52L)));
			
			int ii = 1;
			int loopTo = numOfImageData;
			// The loop runs count times and stores at ii-1, filling subDatas from index 0.
			for (ii = 1; ii <= loopTo; ii = checked(ii + 1))
			{
				this.currentSubImage = new PodSubImageData();
				this.parseSubMiniData();
				this.currentArtwork.subDatas[checked(ii - 1)] = this.currentSubImage;
			}
		}
		
		/// <summary>
		/// Reads a 16-byte typed record header and branches on its two-byte type. Types 2 and 5
		/// hold an image-location record; type 1 has a body of containedDataLength minus header
		/// length bytes, which is read past; any other type holds a UTF-16 string, stored as
		/// dataString. The header's last byte, read into mhniChunkLength, is the count of padding
		/// bytes skipped after the image or string content.
		/// </summary>
		private void parseSubMiniData()
		{
			string mhniString = new string(this.artReader.ReadChars(4));
			int mhniHeaderLength = checked((int) this.artReader.ReadUInt32());
			int mhniChunkLength;
			int containedDataLength = checked((int) this.artReader.ReadUInt32());
			ushort dataObjectType = this.artReader.ReadUInt16();
			int paddingLength = this.artReader.ReadByte();
			
			mhniChunkLength = this.artReader.ReadByte();
			this.artReader.ReadBytes(checked(mhniHeaderLength - 16));
			
			// The non-short-circuit | evaluates both comparisons, giving the same result as ||.
			if (dataObjectType == 2 | dataObjectType == 5)
			{
				//' MHNI - sub item
				this.parseMHNI();
				this.artReader.ReadBytes(mhniChunkLength);
			}
			else if (dataObjectType == 1)
			{
				//' MHOD - For filename
				string filenameData = this.artReader.ReadBytes(checked(containedDataLength - mhniHeaderLength)).ToString();
			}
			else
			{
				//' MHOD - For Char*,Long,Long,Long
				// String record: three uint32 fields (12 bytes), then the UTF-16 characters.
				int lengthOfStr = checked((int) this.artReader.ReadUInt32());
				// These three fields fill the 12 bytes between the header and the text; only
				// lengthOfStr is used, as the byte length of the text.
				int positionOfStr = checked((int) this.artReader.ReadUInt32());
				int encodingLeEndian = checked((int) this.artReader.ReadUInt32());
				this.currentSubImage.dataString = this.getCharStr(lengthOfStr);
				this.artReader.ReadBytes(mhniChunkLength);
				//' padding bytes at end of record
			}
		}
		
		/// <summary>
		/// Reads a 44-byte image-location header into currentSubImage and skips its tail. Then it
		/// parses exactly one nested record through parseSubMiniData. The two methods call each
		/// other, so a nested record of type 2 or 5 recurses again, and every level writes into the
		/// same currentSubImage, with later writes replacing earlier ones.
		/// </summary>
		private void parseMHNI()
		{
			int imageThird;
			
			string mhniString = new string(this.artReader.ReadChars(4));
			int mhniHeaderLength = checked((int) this.artReader.ReadUInt32());
			int encodingStr = checked((int) this.artReader.ReadUInt32());
			int positionOffset = checked((int) this.artReader.ReadUInt32());
			uint correlationID = this.artReader.ReadUInt32();
			// checked casts throw OverflowException for values above int.MaxValue, which stops the
			// whole parse through getPodArtworkData's catch.
			this.currentSubImage.correlationID = checked((int) correlationID);
			uint imageOff = this.artReader.ReadUInt32();
			this.currentSubImage.iThumbOffset = checked((int) imageOff);
			int dataSize = checked((int) this.artReader.ReadUInt32());
			this.currentSubImage.imageSize = dataSize;
			
			int paddingVert = this.artReader.ReadUInt16();
			this.currentSubImage.verticalPadding = paddingVert;
			int paddingHori = this.artReader.ReadUInt16();
			this.currentSubImage.horizontalPadding = paddingHori;
			int heightLength = this.artReader.ReadUInt16();
			this.currentSubImage.imageHeight = heightLength;
			int widthLength = this.artReader.ReadUInt16();
			this.currentSubImage.imageWidth = widthLength;
			
			imageThird = checked((int) this.artReader.ReadUInt32());
			int dataSize2 = checked((int) this.artReader.ReadUInt32());
			this.currentSubImage.imageSize2 = dataSize2;
			this.artReader.ReadBytes(checked(mhniHeaderLength - 44));
			//' padding bytes at end of record
			
			//' MHNI - sub item
			this.parseSubMiniData();
		}
		
		/// <summary>
		/// Reads lengthStr/2 UTF-16 code units, little-endian as BinaryReader reads them. Example:
		/// 10 bytes give 5 characters; an odd 5 gives loopTo 2.5, so 2 units are read and one byte
		/// remains.
		/// </summary>
		private string getCharStr(int lengthStr)
		{
			string tempStuffStr = "";
			double ii = 1.0;
			double loopTo = lengthStr / 2.0;
			for (ii = 1.0; ii <= loopTo; ii++)
			{
				tempStuffStr += Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Strings.ChrW(this.artReader.ReadUInt16()));
			}
			return tempStuffStr;
			
		}
		
		/// <summary>
		/// Reads the album-list header and one album record per count, replacing
		/// thisPod.podArtworkAlbums; a second album list in the file would replace the first.
		/// </summary>
		private void parseMHLA(ref PodObject thisPod)
		{
			string mhliString = new string(this.artReader.ReadChars(4));
			int mhyiHeaderLength = checked((int) this.artReader.ReadUInt32());
			int numofAlbums = checked((int) this.artReader.ReadUInt32());
			// Count plus one slots again; the final slot stays null.
			thisPod.podArtworkAlbums = new metaIPod.PodImageAlbum[checked(this.checkCount(numofAlbums) + 1)];
			this.artReader.ReadBytes(checked(mhyiHeaderLength - 12));
			
			int loopTo = checked(numofAlbums - 1);
			int ii = 0;
			for (ii = 0; ii <= loopTo; ii = checked(ii + 1))
			{
				this.currentAlbum = new PodImageAlbum();
				this.parseMHYIs_listed();
				thisPod.podArtworkAlbums[ii] = this.currentAlbum;
			}
		}
		
		/// <summary>
		/// Reads a 32-byte album header, then its child records and then its track records, in the
		/// order they lie in the file; any other order would misalign the stream. The name comes
		/// from the track count: 12 tracks give "(12 Images)".
		/// </summary>
		private void parseMHYIs_listed()
		{
			int mhliChunkLength;
			int numOfTracks;
			string mhliString = new string(this.artReader.ReadChars(4));
			int imhiHeaderLength = checked((int) this.artReader.ReadUInt32());
			int numOfMHYIs;
			int albumID;
			int encodingGarb;
			mhliChunkLength = checked((int) this.artReader.ReadUInt32());
			numOfMHYIs = checked((int) this.artReader.ReadUInt32());
			numOfTracks = checked((int) this.artReader.ReadUInt32());
			// One extra slot, left 0, follows the last stored track ID.
			this.currentAlbum.trackIDs = new int[checked(this.checkCount(numOfTracks) + 1)];
			this.currentAlbum.albumName = "(" +
				Microsoft.VisualBasic.CompilerServices.Conversions.ToString(numOfTracks) +
				" Images)";
			
			albumID = checked((int) this.artReader.ReadUInt32());
			encodingGarb = checked((int) this.artReader.ReadUInt32());
			
			int unknownUInt16 = this.artReader.ReadUInt16();
			
			int paddingLength = this.artReader.ReadByte();
			mhliChunkLength = this.artReader.ReadByte();
			
			this.artReader.ReadBytes(checked(imhiHeaderLength - 32));
			int ii = 1;
			int loopTo = numOfMHYIs;
			for (ii = 1; ii <= loopTo; ii = checked(ii + 1))
			{
				// The album's own records get a holder of their own, so no image's data is
				// overwritten.
				this.currentSubImage = new PodSubImageData();
				this.parseSubMiniData();
			}
			
			// Each track record yields one ID from parseMHITS, stored from index 0.
			int iMHITS = 0;
			int loopTo1 = checked(numOfTracks - 1);
			for (iMHITS = 0; iMHITS <= loopTo1; iMHITS = checked(iMHITS + 1))
			{
				this.currentAlbum.trackIDs[iMHITS] = this.parseMHITS();
			}
		}
		
		/// <summary>
		/// Reads a 20-byte track-reference header, skips its tail and returns the uint32 that
		/// follows the header length, chunk length and time offset.
		/// </summary>
		private int parseMHITS()
		{
			int trackID;
			string mhliString = new string(this.artReader.ReadChars(4));
			int mhliHeaderLength = checked((int) this.artReader.ReadUInt32());
			int mhliChunkLength = checked((int) this.artReader.ReadUInt32());
			uint timeOffset = this.artReader.ReadUInt32();
			trackID = checked((int) this.artReader.ReadUInt32());
			
			this.artReader.ReadBytes(checked(mhliHeaderLength - 20));
			return trackID;
		}
		
		/// <summary>
		/// Reads the type-3 list header and walks its records with parseSubFACETypes; nothing from
		/// this list is stored.
		/// </summary>
		private void parseMhlFACES()
		{
			string mhliString = new string(this.artReader.ReadChars(4));
			int mhliHeaderLength = checked((int) this.artReader.ReadUInt32());
			
			int numOfMHYIs = checked((int) this.artReader.ReadUInt32());
			this.artReader.ReadBytes(checked(mhliHeaderLength - 12));
			int loopTo = numOfMHYIs;
			int ii = 1;
			for (ii = 1; ii <= loopTo; ii = checked(ii + 1))
			{
				this.parseSubFACETypes();
			}
		}
		
		/// <summary>
		/// Consumes one record's 24 fixed header bytes and the rest of its declared header, keeping
		/// none of the values.
		/// </summary>
		private void parseSubFACETypes()
		{
			
			string mhliString = new string(this.artReader.ReadChars(4));
			int mhliHeaderLength = checked((int) this.artReader.ReadUInt32());
			
			int faceCount = checked((int) this.artReader.ReadUInt32());
			int numOfSubMHIIs = checked((int) this.artReader.ReadUInt32());
			int faceID = checked((int) this.artReader.ReadUInt32());
			int containedDataLen = checked((int) this.artReader.ReadUInt32());
			this.artReader.ReadBytes(checked(mhliHeaderLength - 24));
		}
		
		/// <summary>
		/// Entry point. For an iPhone, a failed copy returns without parsing; otherwise the file is
		/// read from the drive root. Every exception, whether from locating or from parsing, is
		/// caught and not rethrown, so a failure shows only as thisPod.podArtwork not being
		/// assigned.
		/// </summary>
		public void getPodArtworkData(ref PodObject thisPod)
		{
			
			
			System.Exception parserException;
			
			string artworkdbLocation = "";
			try
			{
				if (thisPod.isIPhone)
				{
					if (metaIPod.IPhoneInterface.copyFromPhone("/iTunes_Control/Artwork/ArtworkDB", metaIPod.GlobalVars.tempFileFolderLocation + "ArtworkDB"))
					{
						artworkdbLocation = metaIPod.GlobalVars.tempFileFolderLocation + "ArtworkDB";
					}
					else
					{
						return;
					}
					
				}
				else
				{
					artworkdbLocation = thisPod.driveInfo.RootDirectory.ToString() + "iPod_Control\\Artwork\\ArtworkDB";
				}
			}
			catch (Exception ex)
			{
				parserException = ex;
				return;
			}
			
			
			
			//'Initialize variables
			int numOfChilds;
			
			int albumResult = default;
			
			System.IO.FileStream ArtworkDBFStream = default;
			int loopTo = default;
			try
			{
				
				//'' Obtain File stream from ArtworkDB
				ArtworkDBFStream = new System.IO.FileStream(artworkdbLocation, System.IO.FileMode.Open, System.IO.FileAccess.Read);
				// The reader must be set before any parse method runs, since they all read through
				// this field.
				this.artReader = new System.IO.BinaryReader(ArtworkDBFStream, System.Text.Encoding.UTF8);
				
				//''Begin parsing
				
				numOfChilds = this.parseMHFDAndGIAL();
				//' Header is mhfd
				
				int ii = 1;
				loopTo = numOfChilds;
				for (ii = 1; ii <= loopTo; ii = checked(ii + 1))
				{
					//' for each read in number of childs
					albumResult = this.parseListTypes();
					//' Header is mhsd
					//' Albumresult contain the type of list read in 1,2,3
					
					if (albumResult == 1)
					{
						//' mhsd - converted coverrayData/watchFaces
						this.parseMHLI();
					}
					else if (albumResult == 2)
					{
						//' mhsd - albumlist
						this.parseMHLA(ref thisPod);
					}
					else if (albumResult == 3)
					{
						//' mhsd - FileList
						this.parseMhlFACES();
					}
				}
				// Reached only when every section parsed; if no type-1 list was read, this is the
				// field's earlier value, null on a new parser.
				thisPod.podArtwork = this.artworkList;
			}
			catch (Exception ex)
			{
				parserException = ex;
			}
			finally
			{
				// The stream is closed whether parsing finished or threw.
				if (ArtworkDBFStream != null)
				{
					ArtworkDBFStream.Close();
				}
			}
		}
		
	}
}
