using System.Drawing;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.Resources;
using metaIPod.My.Resources;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace metaIPod.My.Resources
{
    [GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), DebuggerNonUserCode, StandardModule, HideModuleName]
    internal sealed class Resources
    {
        // Fields
        private static CultureInfo resourceCulture;
        private static ResourceManager resourceMan;

        // Properties
        internal static Bitmap AlbumArt
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("AlbumArt", resourceCulture);
            }
        }

        internal static Bitmap autoAssignRatings
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("autoAssignRatings", resourceCulture);
            }
        }

        internal static Bitmap autoAssignRatings2
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("autoAssignRatings2", resourceCulture);
            }
        }

        internal static Bitmap BetterMetadata
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("BetterMetadata", resourceCulture);
            }
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }

        internal static Bitmap duplicateTracks
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("duplicateTracks", resourceCulture);
            }
        }

        internal static Bitmap btnImg_AddFolder
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_AddFolder", resourceCulture);
            }
        }

        internal static Bitmap btnImg_AlbumArtwork
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_AlbumArtwork", resourceCulture);
            }
        }

        internal static Bitmap btnImg_AlbumArtwork_2
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_AlbumArtwork_2", resourceCulture);
            }
        }

        internal static Bitmap btnImg_BetterMetadata
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_BetterMetadata", resourceCulture);
            }
        }

        internal static Bitmap btnImg_CleanAll
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_CleanAll", resourceCulture);
            }
        }

        internal static Bitmap btnImg_DuplicateTracks
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_DuplicateTracks", resourceCulture);
            }
        }

        internal static Bitmap btnImg_iPodOnly
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_iPodOnly", resourceCulture);
            }
        }

        internal static Bitmap btnImg_iPodOnlyPlaylists
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_iPodOnlyPlaylists", resourceCulture);
            }
        }

        internal static Bitmap btnImg_LostTracks
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_LostTracks", resourceCulture);
            }
        }

        internal static Bitmap btnImg_MismatchedMetadata
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_MismatchedMetadata", resourceCulture);
            }
        }

        internal static Bitmap btnImg_NoLocationTracks
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_NoLocationTracks", resourceCulture);
            }
        }

        internal static Bitmap btnImg_StartAnalyzingData
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("btnImg_StartAnalyzingData", resourceCulture);
            }
        }

        internal static Bitmap iPodOnly
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("iPodOnly", resourceCulture);
            }
        }

        internal static Bitmap iPodOnlyPlaylists
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("iPodOnlyPlaylists", resourceCulture);
            }
        }

        internal static Bitmap LostTracks
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("LostTracks", resourceCulture);
            }
        }

        internal static Bitmap meta_iPod_icon
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("meta-iPod-icon", resourceCulture);
            }
        }

        internal static Bitmap MismatchedMetadata
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("MismatchedMetadata", resourceCulture);
            }
        }

        internal static Bitmap NoLocation
        {
            get
            {
                return (Bitmap)ResourceManager.GetObject("NoLocation", resourceCulture);
            }
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    ResourceManager manager = new ResourceManager("metaIPod.Resources", typeof(Resources).Assembly);
                    resourceMan = manager;
                }
                return resourceMan;
            }
        }
    }
}
