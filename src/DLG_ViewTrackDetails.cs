/*
 * The dialog shows one iTunes track in two side-by-side columns: the library fields iTunes keeps
 * on the left and the tags read from the media file on the right, with artwork and a player
 * control beside them. loadTrackInfo clears both columns, fills the iTunes column and keeps the
 * track for later use. When the track has a file location, it also shows the path, points the
 * player at the file and reads the file's tags. The artwork is loaded last. OK runs trySave, which
 * writes the left column to iTunes and the right column into the file; a failure shows the message
 * and leaves the window open. The stored track is shared by saving and by the artwork link, so a
 * track must be loaded before either is used.
 */
using System.Drawing;
using System.Windows.Forms;
using iTunesLib;
using Microsoft.VisualBasic.CompilerServices;
using metaIPod.My;

namespace metaIPod
{
	public partial class DLG_ViewTrackDetails
	{
		/// <summary>
		/// Set only by loadTrackInfo; while it is null, trySave reports the error and the artwork
		/// link does nothing.
		/// </summary>
		private IITFileOrCDTrack thisITtrack;

		/// <summary>
		/// Returns true only when the iTunes fields and the file tags were both written. The iTunes
		/// fields are assigned before the file is opened, so a file error leaves those changes
		/// already applied.
		/// </summary>
		private bool trySave()
		{
			try
			{
				thisITtrack.Name = tboxName.Text;
				thisITtrack.Artist = tboxArtist.Text;
				thisITtrack.Album = tboxAlbum.Text;
				thisITtrack.Genre = tboxGenre.Text;
				// The rating box holds 0–5 stars and iTunes stores 0–100, so 4 becomes 80 and 3.5
				// becomes 70; a non-numeric entry throws, which skips every later assignment and
				// the whole file save.
				thisITtrack.Rating = checked((int)System.Math.Round(Conversions.ToDouble(tboxRating.Text) * 20));
				thisITtrack.Comment = tboxComments.Text;

				// Save to the file as well
				TagLib.File fileRef = TagLib.File.Create(thisITtrack.Location);
				fileRef.Tag.Title = tbx_Name.Text;
				// Several performers or genres are shown joined with ", ", so they are split there
				// again.
				fileRef.Tag.Performers = tbx_Artist.Text.Split(new string[] { ", " }, System.StringSplitOptions.None);
				fileRef.Tag.Album = tbx_Album.Text;
				fileRef.Tag.Genres = tbx_Genre.Text.Split(new string[] { ", " }, System.StringSplitOptions.None);
				fileRef.Tag.Comment = tbx_Comments.Text;
				fileRef.Save();
			}
			catch (System.Exception ex)
			{
				MessageBox.Show(ex.Message, Text);
				return false;
			}
			return true;
		}

		private void OK_Button_Click(System.Object sender, System.EventArgs e)
		{
			// A failed save keeps the window open, after trySave has shown why.
			if (!trySave())
			{
				return;
			}

			DialogResult = DialogResult.OK;
			Close();
		}

		private void Cancel_Button_Click(System.Object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			Close();
		}

		private void clearDisplays()
		{
			tboxAlbum.Text = "";
			tboxArtist.Text = "";
			tboxComments.Text = "";
			tboxGenre.Text = "";
			tboxName.Text = "";
			tboxRating.Text = "";

			tbx_Album.Text = "";
			tbx_Artist.Text = "";
			tbx_Comments.Text = "";
			tbx_Genre.Text = "";
			tbx_Name.Text = "";

			lbl_FileLocation.Text = "N/A";

			try
			{
				// With no image loaded this throws and is ignored; otherwise the box keeps a
				// disposed image until the artwork is replaced.
				picBox_AlbumArt.Image.Dispose();
			}
			catch (System.Exception ex)
			{
			}
		}

		private void displayIT_TrackInfo(ref IITFileOrCDTrack thisTrackToDisplay)
		{
			tboxAlbum.Text = thisTrackToDisplay.Album;
			tboxArtist.Text = thisTrackToDisplay.Artist;
			tboxGenre.Text = thisTrackToDisplay.Genre;
			tboxName.Text = thisTrackToDisplay.Name;
			// Shows stars as Rating / 20, so 80 displays as 4 and 50 as 2.5.
			tboxRating.Text = Conversions.ToString(thisTrackToDisplay.Rating / 20.0);
			tboxComments.Text = thisTrackToDisplay.Comment;
		}

		private void displayMetadata(ref IITFileOrCDTrack thisTrackToDisplay)
		{
			string genreString, artistString;

			TagLib.File fileRef;
			try
			{
				// If the file cannot be read as tags, the right column stays as cleared.
				fileRef = TagLib.File.Create(thisTrackToDisplay.Location);
			}
			catch (System.Exception)
			{
				return;
			}

			tbx_Album.Text = fileRef.Tag.Album;

			artistString = "";
			int j;
			// Performers ["A", "B"] become "A, B", the form trySave splits back into a list;
			// genres below are joined the same way.
			for (j = 0; j <= fileRef.Tag.Performers.Length - 1; j++)
			{
				if (j > 0)
					artistString += ", ";
				artistString += fileRef.Tag.Performers[j];
			}
			tbx_Artist.Text = artistString;

			genreString = "";
			int i;
			for (i = 0; i <= fileRef.Tag.Genres.Length - 1; i++)
			{
				if (i > 0)
					genreString += ", ";
				genreString += fileRef.Tag.Genres[i];
			}
			tbx_Genre.Text = genreString;

			tbx_Name.Text = fileRef.Tag.Title;

			tbx_Comments.Text = fileRef.Tag.Comment;
		}

		public void loadTrackInfo(ref IITFileOrCDTrack thisITtrack)
		{
			clearDisplays();
			displayIT_TrackInfo(ref thisITtrack);
			this.thisITtrack = thisITtrack;

			// A track with no location keeps "N/A" and skips the player and the file tags.
			if (thisITtrack.Location != null)
			{
				lbl_FileLocation.Text = thisITtrack.Location;

				try
				{
					// A player failure is ignored so that the file tags still load.
					AxQTControl1.URL = thisITtrack.Location;
				}
				catch (System.Exception ex)
				{
				}

				displayMetadata(ref thisITtrack);
			}

			picBox_AlbumArt.Image = ITArtworkDisplayMethods.displayITalbumArt(ref thisITtrack);
		}

		public void openWithITTrack(ref IITFileOrCDTrack thisITtrack)
		{
			loadTrackInfo(ref thisITtrack);
			// Show is modeless, so the DialogResult set by OK or Cancel only closes the window and
			// is not returned to the caller.
			Show();
		}

		private void lbl_selectNewAlbumArt_Click(object sender, System.EventArgs e)
		{
			if (ofd_SelectNewAlbumArt.ShowDialog() == DialogResult.OK)
			{
				if (ofd_SelectNewAlbumArt.CheckFileExists == true)
				{
					try
					{
						thisITtrack.AddArtworkFromFile(ofd_SelectNewAlbumArt.FileName);
					}
					catch (System.Exception ex)
					{
						// The preview keeps the old art when iTunes did not take the new one.
						return;
					}

					try
					{
						// FromFile keeps the file open until the image is disposed.
						Image oldImage = picBox_AlbumArt.Image;
						picBox_AlbumArt.Image = Image.FromFile(ofd_SelectNewAlbumArt.FileName);
						if (oldImage != null)
						{
							oldImage.Dispose();
						}
					}
					catch (System.Exception ex)
					{
					}
				}
			}
		}

		private void lbl_EnlargeArt_Click(object sender, System.EventArgs e)
		{
			try
			{
				// If the enlarged view cannot be shown, nothing happens.
				My.MyProject.Forms.DLG_ViewImage.ShowWithImage(picBox_AlbumArt.Image);
			}
			catch (System.Exception ex)
			{
			}
		}
	}
}
