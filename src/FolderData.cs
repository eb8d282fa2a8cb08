/*
 * Holds one folder's name, path and track paths; b_isLoaded starts false.
 */
namespace metaIPod
{
    public class FolderData
    {
        public FolderData()
        {
            this.b_isLoaded = false;
        }


        // Fields
        public bool b_isLoaded;
        public string name;
        public string path;
        public string[] trackPaths;


    }
}
