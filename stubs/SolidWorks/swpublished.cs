// Stand-in for SolidWorks.Interop.swpublished and SolidWorksTools: the interfaces an add-in implements
// for the host, the registration attribute and the helper that turns embedded bitmaps into files.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;

namespace SolidWorks.Interop.swpublished
{
    /// <summary>What the host calls on an add-in: connect with the application and a cookie, disconnect.</summary>
    public interface ISwAddin
    {
        bool ConnectToSW(object ThisSW, int Cookie);
        bool DisconnectFromSW();
    }

    /// <summary>Partner add-ins identify themselves to the host with a class factory before they connect.</summary>
    public interface ISwPEManager
    {
        void IdentifyToSW(object ClassFactory);
    }
}

namespace SolidWorksTools
{
    [AttributeUsage(AttributeTargets.Class)]
    public class SwAddinAttribute : Attribute
    {
        public string Description { get; set; }
        public string Title { get; set; }
        public bool LoadAtStartup { get; set; }
    }
}

namespace SolidWorksTools.File
{
    /// <summary>
    /// Writes embedded images of an assembly to temporary files, because command groups take file
    /// paths; Dispose deletes the files again.
    /// </summary>
    public class BitmapHandler : IDisposable
    {
        private readonly List<string> _files = new List<string>();

        public string CreateFileFromResourceBitmap(string resourceName, Assembly assembly)
        {
            using (var stream = assembly.GetManifestResourceStream(resourceName))
            {
                if (stream == null) return null;
                var path = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + Path.GetExtension(resourceName));
                using (var file = System.IO.File.Create(path)) stream.CopyTo(file);
                _files.Add(path);
                return path;
            }
        }

        public void Dispose()
        {
            foreach (var file in _files)
                if (System.IO.File.Exists(file)) System.IO.File.Delete(file);
            _files.Clear();
        }
    }
}
