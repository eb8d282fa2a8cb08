using System;
using System.Drawing;
using System.IO;
using iTunesLib;

namespace metaIPod
{
    public class ITArtworkDisplayMethods
    {
        private static int findLargestArtwork(ref iTunesLib.IITFileOrCDTrack thisITtrack)
        {
            int[] imagePixelAreaArray = new int[thisITtrack.Artwork.Count];

            int x;

            for (x = 1; x <= thisITtrack.Artwork.Count; x++)
            {
                try
                {
                    System.IO.Directory.CreateDirectory(GlobalVars.tempFileFolderLocation);
                    thisITtrack.Artwork[x].SaveArtworkToFile(GlobalVars.tempFileFolderLocation + "tempArt");
                    System.Drawing.Image thisArt = System.Drawing.Image.FromFile(GlobalVars.tempFileFolderLocation + "tempArt");
                    imagePixelAreaArray[x - 1] = thisArt.Height * thisArt.Width;
                    thisArt.Dispose();

                    if (System.IO.File.Exists(GlobalVars.tempFileFolderLocation + "tempArt"))
                    {
                        System.IO.File.Delete(GlobalVars.tempFileFolderLocation + "tempArt");
                    }
                }
                catch (System.Exception ex)
                { }
            }

            int bestArtwork = 1;
            int bestArtworkAreaSoFar = 0;

            for (x = 0; x <= imagePixelAreaArray.Length - 1; x++)
            {
                if (imagePixelAreaArray[x] > bestArtworkAreaSoFar)
                {
                    bestArtworkAreaSoFar = imagePixelAreaArray[x];
                    bestArtwork = x + 1;
                }
            }

            return bestArtwork;
        }

        private static string returnArtworkType(ref iTunesLib.IITArtwork thisArtwork)
        {
            try
            {
                if (thisArtwork.Format == iTunesLib.ITArtworkFormat.ITArtworkFormatBMP)
                {
                    return ".bmp";
                }
                else if (thisArtwork.Format == iTunesLib.ITArtworkFormat.ITArtworkFormatJPEG)
                {
                    return ".jpg";
                }
                else if (thisArtwork.Format == iTunesLib.ITArtworkFormat.ITArtworkFormatPNG)
                {
                    return ".png";
                }
            }
            catch (System.Exception ex)
            { }

            return "unk";
        }

        public static System.Drawing.Image displayITalbumArt(ref iTunesLib.IITFileOrCDTrack thisITtrack)
        {
            if (thisITtrack.Artwork.Count > 0)
            {
                System.IO.Directory.CreateDirectory(GlobalVars.tempFileFolderLocation);

                int targetImageNo = findLargestArtwork(ref thisITtrack);
                iTunesLib.IITArtwork thisArtwork = thisITtrack.Artwork[targetImageNo];

                string fileType = returnArtworkType(ref thisArtwork);

                if (fileType != "unk")
                {
                    string tempImagePath = GlobalVars.tempFileFolderLocation + "tempArt" + fileType;

                    int x = 0;
                    while (System.IO.File.Exists(tempImagePath))
                    {
                        x += 1;

                        tempImagePath = GlobalVars.tempFileFolderLocation + "tempArt" + x.ToString() + fileType;
                    }

                    thisITtrack.Artwork[targetImageNo].SaveArtworkToFile(tempImagePath);

                    System.Drawing.Image retDisplayArt = System.Drawing.Image.FromStream(new System.IO.MemoryStream(System.IO.File.ReadAllBytes(tempImagePath)));
                    //get art from file
                    return retDisplayArt;
                }
            }
            return null;
        }
    }
}
