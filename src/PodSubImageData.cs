// Variables
using Microsoft.VisualBasic;

namespace metaIPod
{
	// mhilink - contained with mhii
	public class PodSubImageData
	{
		public int correlationID;
		//' type of artwork in iThumb#.ithmb image
		public int iThumbOffset;
		//' offset in iThumb#.ithmb image
		public int imageSize;
		/// <summary>
		/// Filled only for image-name records. String records set dataString instead.
		/// </summary>
		public int verticalPadding;
		public int horizontalPadding;
		//' zeros
		public int imageHeight;
		public int imageWidth;
		//' dimensions of image (different depending on correlationID)
		public int imageSize2;
		/// <summary>
		/// Set only by string records; for image-name records it stays null.
		/// </summary>
		public string dataString;
	}
}
