// Stands in for CefSharp's ResourceHandler: a response served from a stream instead of the network.
using System.IO;

namespace CefSharp
{
    public class ResourceHandler : IResourceHandler
    {
        public Stream Stream { get; set; }
        public string MimeType { get; set; } = "text/html";
        public int StatusCode { get; set; } = 200;

        public static ResourceHandler FromFilePath(string fileName, string mimeType = null, bool autoDisposeStream = false)
        {
            return new ResourceHandler { Stream = File.OpenRead(fileName), MimeType = mimeType ?? "application/octet-stream" };
        }

        public void Dispose()
        {
            Stream?.Dispose();
        }
    }
}
