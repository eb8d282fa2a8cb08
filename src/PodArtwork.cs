/*
 * Holds one artwork entry filled by ArtworkDBParser.parseListObjects: ids, song ID, two dates,
 * original size and sub-image records.
 */
using System;
// Variables
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace metaIPod
{

	// mhiiLink - contained within mhli
	public class PodArtwork
	{
		public int idNum;
		//' likely uid
		public int rating;
		public System.DateTime originalDate;
		public System.DateTime digitaizedDate;
		public uint sizeOfOriginal;
		public PodSubImageData[] subDatas;
		//'mhniLink[numOfImageData]
		public ulong songID;
	}
}
