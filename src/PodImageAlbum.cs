// Variables

namespace metaIPod
{
	// albumLink - containted in mhla
	public class PodImageAlbum
	{
		/// <summary>
		/// ArtworkDBParser never sets this; albumName holds the image count instead.
		/// </summary>
		public string albumFileName;
		public string albumName;
		/// <summary>
		/// One slot longer than the track count; the last slot stays 0.
		/// </summary>
		public int[] trackIDs;
	}
}
