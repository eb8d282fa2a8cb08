/*
 * Works the mismatch and duplicate dialogs on a test iTunes library of tagged WAV files, then
 * checks the tags, files and library left after OK. Track builds one library XML element with a
 * fixed artist and album and an optional rating and play count. Duplicates here are tracks that
 * share a name, artist and album.
 */
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace metaIPod.Tests
{
    public class ITunesFixMismatchAndDuplicateTests
    {
        static string Track(string name, string location, int rating = 0, int plays = 0)
        {
            return "<track name='" + name + "' artist='Band' album='First' rating='" + rating + "' playedCount='" + plays +
                   "' location='" + location + "'/>";
        }

        [Fact]
        public void ApplyingTheITunesSideWritesTheITunesNameIntoTheFileTag()
        {
            using (var lib = new TestLibrary())
            {
                // The file's tag says "Old Name" while iTunes will say "New Name", so analysis
                // finds one mismatch.
                string renamed = lib.Song("renamed.wav", "Old Name", "Band", "First");
                lib.Write(Track("New Name", renamed));
                MainWindow window = lib.Start();
                lib.Analyze(window);

                TestLibrary.WhenShown<DLG_FixMismatchMetadata>(d =>
                {
                    d.ListView1.Items[0].Selected = true;
                    // Selecting the row fills Label8 with the name from the file's tag.
                    Assert.Equal("Old Name", d.Label8.Text);
                    d.btn_ApplySelectedLabels.PerformClick();
                    d.OK_Button.PerformClick();
                });
                window.btn_FixMismatchMetadata.PerformClick();

                using (TagLib.File file = TagLib.File.Create(renamed))
                    Assert.Equal("New Name", file.Tag.Title);
                // With the tag rewritten, the mismatch counter falls to 0.
                Assert.Equal("0", window.Label15.Text);
                window.Close();
            }
        }

        [Fact]
        public void OkAfterTheGuessDeletesTheLesserCopyAndItsFile()
        {
            using (var lib = new TestLibrary())
            {
                string kept = lib.Song("kept.wav", "Twice", "Band", "First");
                string lesser = lib.Song("lesser.wav", "Twice", "Band", "First");
                // Two library copies of the same song, rated 20 and 80, so the guess keeps the 80
                // copy.
                lib.Write(Track("Twice", lesser, 20) + Track("Twice", kept, 80));
                MainWindow window = lib.Start();
                lib.Analyze(window);

                TestLibrary.WhenShown<DLG_FixDuplicateTracks>(d =>
                {
                    d.btn_guessTracksToDelete.PerformClick();
                    d.Button2.PerformClick();
                    // After Button2 a single row is left, showing "4" in its fourth column.
                    Assert.Equal(new[] { "4" }, d.ListView1.Items.Cast<ListViewItem>().Select(i => i.SubItems[3].Text));
                    d.OK_Button.PerformClick();
                });
                window.btn_FixDuplicateTracks.PerformClick();

                // OK removes the lesser copy from the library and deletes its file from disk.
                Assert.Equal(new[] { kept }, TestLibrary.Tracks().Select(t => t.Location));
                Assert.False(File.Exists(lesser));
                Assert.Equal("0", window.Label17.Text);
                window.Close();
            }
        }

        /// <summary>
        /// The guess keeps one copy per set and checks the others: a copy with a file beats one whose file
        /// has gone since the analysis, whatever their plays; then the higher rating wins, whatever
        /// the plays; then (equal ratings) more plays.
        /// </summary>
        [Theory]
        [InlineData(new[] { 40, 80, 60 }, new[] { 0, 0, 0 }, -1, 1)]
        [InlineData(new[] { 60, 60 }, new[] { 3, 7 }, -1, 1)]
        [InlineData(new[] { 80, 20 }, new[] { 0, 0 }, 0, 1)]
        [InlineData(new[] { 80, 40 }, new[] { 1, 9 }, -1, 0)]
        [InlineData(new[] { 60, 60 }, new[] { 1, 9 }, 1, 0)]
        public void TheGuessChecksEveryCopyButTheBestOne(int[] ratings, int[] plays, int gone, int best)
        {
            using (var lib = new TestLibrary())
            {
                string[] files = ratings.Select((r, i) => lib.Song(i + ".wav", "Twice", "Band", "First")).ToArray();
                lib.Write(string.Concat(files.Select((f, i) => Track("Twice", f, ratings[i], plays[i]))));
                MainWindow window = lib.Start();
                lib.Analyze(window);
                // The file is deleted only after the analysis, so the dialog still lists that
                // copy.
                if (gone >= 0)
                    File.Delete(files[gone]);

                TestLibrary.WhenShown<DLG_FixDuplicateTracks>(d =>
                {
                    d.btn_guessTracksToDelete.PerformClick();
                    // Every row but best should be checked, so the first data row expects true,
                    // false, true.
                    Assert.Equal(ratings.Select((r, i) => i != best), d.ListView1.Items.Cast<ListViewItem>().Select(i => i.Checked));
                    d.Cancel_Button.PerformClick();
                });
                window.btn_FixDuplicateTracks.PerformClick();
                window.Close();
            }
        }
    }
}
