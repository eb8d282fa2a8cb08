// Stand-in for iTunes' COM type library (iTunesLib): instead of talking to a running iTunes, it
// keeps a real library in a plain XML file (env var METAIPOD_ITUNES_LIBRARY, default
// "<My Music>/iTunes/iTunes Music Library.xml"), loaded on creation and saved after every change.
// Artwork images are kept in the folder "<library file>.artwork" beside it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Xml.Linq;

namespace iTunesLib
{
    public enum ITTrackKind { ITTrackKindUnknown, ITTrackKindFile }
    public enum ITPlaylistSearchField { ITPlaylistSearchFieldAll }
    public enum ITArtworkFormat { ITArtworkFormatUnknown, ITArtworkFormatJPEG, ITArtworkFormatPNG, ITArtworkFormatBMP }

    public interface IITArtwork
    {
        ITArtworkFormat Format { get; }
        void SaveArtworkToFile(string filePath);
    }

    public interface IITArtworkCollection
    {
        int Count { get; }
        [IndexerName("Item")] IITArtwork this[int index] { get; }
    }

    public interface IITTrack
    {
        string Name { get; set; }
        string Artist { get; set; }
        string Album { get; set; }
        string Genre { get; set; }
        string Comment { get; set; }
        int Rating { get; set; }
        int PlayedCount { get; set; }
        int TrackNumber { get; set; }
        int TrackCount { get; set; }
        DateTime DateAdded { get; }
        ITTrackKind Kind { get; }
        IITArtworkCollection Artwork { get; }
        void AddArtworkFromFile(string filePath);
        void Delete();
    }

    public interface IITFileOrCDTrack : IITTrack
    {
        string Location { get; }
        int SkippedCount { get; }
    }

    public interface IITTrackCollection
    {
        int Count { get; }
        [IndexerName("Item")] IITTrack this[int index] { get; }
    }

    public interface IITPlaylist
    {
        string Name { get; }
        IITTrackCollection Tracks { get; }
    }

    public interface IITLibraryPlaylist : IITPlaylist
    {
        IITTrack AddFile(string filePath);
        IITTrackCollection Search(string searchText, ITPlaylistSearchField searchFields);
    }

    public interface IITPlaylistCollection
    {
        int Count { get; }
        [IndexerName("Item")] IITPlaylist this[int index] { get; }
    }

    public interface IITSource
    {
        IITPlaylistCollection Playlists { get; }
    }

    public interface IiTunes
    {
        IITLibraryPlaylist LibraryPlaylist { get; }
        IITSource LibrarySource { get; }
        string LibraryXMLPath { get; }
        IITPlaylist CreatePlaylist(string playlistName);
    }

    // As in the real type library, "new iTunesApp()" (VB: New iTunesApp) creates an iTunesAppClass.
    [ComImport, Guid("9DD6680B-3EDC-40DB-A771-E6FE4832E34A"), CoClass(typeof(iTunesAppClass))]
    public interface iTunesApp : IiTunes { }

    public class iTunesAppClass : iTunesApp, IiTunes
    {
        readonly string path;
        internal readonly List<iTunesTrack> tracks = new List<iTunesTrack>();
        // playlists[0] is the library playlist (its track list is "tracks"), then the user playlists.
        internal readonly List<iTunesPlaylist> playlists = new List<iTunesPlaylist>();
        internal int nextId = 1;

        public iTunesAppClass()
        {
            string file = Environment.GetEnvironmentVariable("METAIPOD_ITUNES_LIBRARY");
            if (string.IsNullOrEmpty(file))
                file = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "iTunes", "iTunes Music Library.xml");
            path = Path.GetFullPath(file);
            playlists.Add(new iTunesLibraryPlaylist(this));
            if (File.Exists(path))
                Load();
        }

        public IITLibraryPlaylist LibraryPlaylist => (IITLibraryPlaylist)playlists[0];
        public IITSource LibrarySource => new iTunesSource(playlists);
        // Given with backslashes, as iTunes for Windows gives it (MONO_IOMAP=all maps them back).
        public string LibraryXMLPath => path.Replace('/', '\\');
        internal string ArtworkFolder => path + ".artwork";

        public IITPlaylist CreatePlaylist(string playlistName)
        {
            var playlist = new iTunesPlaylist(this, playlistName, new List<iTunesTrack>());
            playlists.Add(playlist);
            Save();
            return playlist;
        }

        void Load()
        {
            XElement root = XElement.Load(path);
            foreach (XElement e in root.Elements("track"))
                tracks.Add(new iTunesTrack(this, e));
            nextId = tracks.Count == 0 ? 1 : tracks.Max(t => t.id) + 1;
            foreach (iTunesTrack t in tracks.Where(t => t.id == 0))
                t.id = nextId++;
            foreach (XElement e in root.Elements("playlist"))
            {
                var ids = ((string)e.Attribute("tracks") ?? "").Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(int.Parse);
                var members = ids.Select(id => tracks.Find(t => t.id == id)).Where(t => t != null).ToList();
                playlists.Add(new iTunesPlaylist(this, (string)e.Attribute("name") ?? "", members));
            }
        }

        internal void Save()
        {
            var root = new XElement("library",
                tracks.Select(t => t.ToXml()),
                playlists.Skip(1).Select(p => new XElement("playlist",
                    new XAttribute("name", p.Name),
                    new XAttribute("tracks", string.Join(" ", p.tracks.Select(t => t.id))))));
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            root.Save(path);
        }
    }

    public class iTunesTrack : IITFileOrCDTrack
    {
        readonly iTunesAppClass app;
        internal int id;
        string name, artist, album, genre, comment;
        int rating, playedCount, skippedCount, trackNumber, trackCount;
        DateTime dateAdded;
        string location;
        string artwork; // file name in the artwork folder (or a full path)

        // A new track for a file added to the library.
        internal iTunesTrack(iTunesAppClass app, string location)
        {
            this.app = app;
            id = app.nextId++;
            this.location = location;
            dateAdded = DateTime.Now;
            name = Path.GetFileNameWithoutExtension(location);
            artist = album = genre = comment = "";
            try
            {
                using (TagLib.File file = TagLib.File.Create(location))
                {
                    TagLib.Tag tag = file.Tag;
                    if (!string.IsNullOrEmpty(tag.Title)) name = tag.Title;
                    artist = tag.FirstPerformer ?? "";
                    album = tag.Album ?? "";
                    genre = tag.FirstGenre ?? "";
                    trackNumber = (int)tag.Track;
                    trackCount = (int)tag.TrackCount;
                }
            }
            catch (Exception)
            {
                // not a file TagLib can read: keep the file name as the track name
            }
        }

        // A track read from the library file.
        internal iTunesTrack(iTunesAppClass app, XElement e)
        {
            this.app = app;
            id = (int?)e.Attribute("id") ?? 0;
            name = (string)e.Attribute("name") ?? "";
            artist = (string)e.Attribute("artist") ?? "";
            album = (string)e.Attribute("album") ?? "";
            genre = (string)e.Attribute("genre") ?? "";
            comment = (string)e.Attribute("comment") ?? "";
            rating = (int?)e.Attribute("rating") ?? 0;
            playedCount = (int?)e.Attribute("playedCount") ?? 0;
            skippedCount = (int?)e.Attribute("skippedCount") ?? 0;
            trackNumber = (int?)e.Attribute("trackNumber") ?? 0;
            trackCount = (int?)e.Attribute("trackCount") ?? 0;
            dateAdded = (DateTime?)e.Attribute("dateAdded") ?? DateTime.Now;
            location = (string)e.Attribute("location") ?? "";
            artwork = (string)e.Attribute("artwork");
        }

        internal XElement ToXml()
        {
            return new XElement("track",
                new XAttribute("id", id),
                new XAttribute("name", name),
                new XAttribute("artist", artist),
                new XAttribute("album", album),
                new XAttribute("genre", genre),
                new XAttribute("comment", comment),
                new XAttribute("rating", rating),
                new XAttribute("playedCount", playedCount),
                new XAttribute("skippedCount", skippedCount),
                new XAttribute("trackNumber", trackNumber),
                new XAttribute("trackCount", trackCount),
                new XAttribute("dateAdded", dateAdded.ToString("s")),
                new XAttribute("location", location),
                artwork == null ? null : new XAttribute("artwork", artwork));
        }

        internal string StoredLocation => location;

        void Set<T>(ref T field, T value)
        {
            field = value;
            app.Save();
        }

        public string Name { get => name; set => Set(ref name, value ?? ""); }
        public string Artist { get => artist; set => Set(ref artist, value ?? ""); }
        public string Album { get => album; set => Set(ref album, value ?? ""); }
        public string Genre { get => genre; set => Set(ref genre, value ?? ""); }
        public string Comment { get => comment; set => Set(ref comment, value ?? ""); }
        public int PlayedCount { get => playedCount; set => Set(ref playedCount, value); }
        public int TrackNumber { get => trackNumber; set => Set(ref trackNumber, value); }
        public int TrackCount { get => trackCount; set => Set(ref trackCount, value); }
        public int SkippedCount => skippedCount;
        public DateTime DateAdded => dateAdded;
        public ITTrackKind Kind => ITTrackKind.ITTrackKindFile;

        public int Rating
        {
            get => rating;
            set
            {
                if (value < 0 || value > 100)
                    throw new ArgumentException("Rating must be between 0 and 100.");
                Set(ref rating, value);
            }
        }

        // null when the file is not there (iTunes shows "!").
        public string Location => File.Exists(location) ? location : null;

        public IITArtworkCollection Artwork =>
            new iTunesArtworkCollection(artwork == null ? new IITArtwork[0] : new IITArtwork[] { new iTunesArtwork(Path.Combine(app.ArtworkFolder, artwork)) });

        public void AddArtworkFromFile(string filePath)
        {
            string fileName = id + Path.GetExtension(filePath).ToLowerInvariant();
            Directory.CreateDirectory(app.ArtworkFolder);
            File.Copy(filePath, Path.Combine(app.ArtworkFolder, fileName), true);
            Set(ref artwork, fileName);
        }

        public void Delete()
        {
            foreach (iTunesPlaylist playlist in app.playlists)
                playlist.tracks.RemoveAll(t => t == this);
            app.Save();
        }
    }

    public class iTunesArtwork : IITArtwork
    {
        readonly string file;

        public iTunesArtwork(string file) { this.file = file; }

        public ITArtworkFormat Format
        {
            get
            {
                switch (Path.GetExtension(file).ToLowerInvariant())
                {
                    case ".jpg": case ".jpeg": return ITArtworkFormat.ITArtworkFormatJPEG;
                    case ".png": return ITArtworkFormat.ITArtworkFormatPNG;
                    case ".bmp": return ITArtworkFormat.ITArtworkFormatBMP;
                    default: return ITArtworkFormat.ITArtworkFormatUnknown;
                }
            }
        }

        public void SaveArtworkToFile(string filePath) => File.Copy(file, filePath, true);
    }

    public class iTunesPlaylist : IITPlaylist
    {
        protected readonly iTunesAppClass app;
        internal readonly List<iTunesTrack> tracks;

        internal iTunesPlaylist(iTunesAppClass app, string name, List<iTunesTrack> tracks)
        {
            this.app = app;
            Name = name;
            this.tracks = tracks;
        }

        public string Name { get; }
        public IITTrackCollection Tracks => new iTunesTrackCollection(tracks);

        // Called late-bound from VB: CObj(playlist).AddTrack(track)
        public void AddTrack(object track)
        {
            tracks.Add((iTunesTrack)track ?? throw new ArgumentNullException(nameof(track)));
            app.Save();
        }
    }

    public class iTunesLibraryPlaylist : iTunesPlaylist, IITLibraryPlaylist
    {
        internal iTunesLibraryPlaylist(iTunesAppClass app) : base(app, "Library", app.tracks) { }

        // Adds an existing file once; returns its track (null when the file does not exist).
        // Windows paths with backslashes are taken as iTunes takes them.
        public IITTrack AddFile(string filePath)
        {
            if (!File.Exists(filePath))
                return null;
            string full = Path.GetFullPath(filePath.Replace('\\', '/'));
            iTunesTrack track = tracks.Find(t => t.StoredLocation == full);
            if (track == null)
            {
                track = new iTunesTrack(app, full);
                tracks.Add(track);
                app.Save();
            }
            return track;
        }

        // Tracks whose name, artist, album or genre contain every word of searchText.
        public IITTrackCollection Search(string searchText, ITPlaylistSearchField searchFields)
        {
            string[] words = searchText.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            return new iTunesTrackCollection(tracks.Where(t =>
            {
                string text = t.Name + "\n" + t.Artist + "\n" + t.Album + "\n" + t.Genre;
                return words.All(w => text.IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0);
            }));
        }
    }

    public class iTunesSource : IITSource
    {
        readonly List<iTunesPlaylist> playlists;

        internal iTunesSource(List<iTunesPlaylist> playlists) { this.playlists = playlists; }

        public IITPlaylistCollection Playlists => new iTunesPlaylistCollection(playlists);
    }

    // 1-based, read-only snapshot of a list, as the COM collections are indexed from 1.
    public class iTunesCollection<T>
    {
        readonly List<T> items;

        internal iTunesCollection(IEnumerable<T> items) { this.items = items.ToList(); }

        public int Count => items.Count;
        [IndexerName("Item")] public T this[int index] => items[index - 1];
    }

    public class iTunesTrackCollection : iTunesCollection<IITTrack>, IITTrackCollection
    {
        internal iTunesTrackCollection(IEnumerable<IITTrack> items) : base(items) { }
    }

    public class iTunesPlaylistCollection : iTunesCollection<IITPlaylist>, IITPlaylistCollection
    {
        internal iTunesPlaylistCollection(IEnumerable<IITPlaylist> items) : base(items) { }
    }

    public class iTunesArtworkCollection : iTunesCollection<IITArtwork>, IITArtworkCollection
    {
        internal iTunesArtworkCollection(IEnumerable<IITArtwork> items) : base(items) { }
    }
}
