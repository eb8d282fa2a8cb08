/*
 * Describes one source of tracks, which is an iPod, the iTunes library or a folder, through three
 * flags the constructor clears. It also holds a name, an image index starting at 0 and an untyped
 * DataObject. The get properties expose the data object and image index as strings via
 * Conversions.ToString.
 */
namespace metaIPod
{
    public class TrackDataSource
    {
        public TrackDataSource()
        {
            this.isIPod = false;
            this.isITunes = false;
            this.isFolder = false;
            this.imageIndex = 0;
        }

        // Properties
        public string getDataObject
        {
            get
            {
                return Microsoft.VisualBasic.CompilerServices.Conversions.ToString(this.DataObject);
            }
        }

        public string getImageIndex
        {
            get
            {
                return Microsoft.VisualBasic.CompilerServices.Conversions.ToString(this.imageIndex);
            }
        }

        public string getName
        {
            get
            {
                return this.name;
            }
        }

        // Fields
        public object DataObject;
        public int imageIndex;
        public bool isFolder;
        public bool isIPod;
        public bool isITunes;
        public string name;
    }
}
