// Stand-in for the ELO index server connection factory. The index server is a DMS server: the
// stand-in keeps its repository in a local folder named after the server URL (below the
// folder in the environment variable ELO_IX_STORE, or the user's local application data).
using System;
using System.IO;

namespace EloixClient.IndexServer
{
    public class IXConnFactory
    {
        private readonly string root;

        public IXConnFactory(string url, string appName, string appVersion)
        {
            string baseDir = Environment.GetEnvironmentVariable("ELO_IX_STORE");
            if (string.IsNullOrEmpty(baseDir))
                baseDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ELO-IX");
            string name = (url ?? "").Trim();
            foreach (char c in Path.GetInvalidFileNameChars()) name = name.Replace(c, '_');
            root = Path.Combine(baseDir, name == "" ? "default" : name);
        }

        // Any user may log in to the local store.
        public IXConnection Create(string user, string password, string computerName, string runAs)
        {
            return new IXConnection(new IXServicePortIFAuth(root, string.IsNullOrEmpty(runAs) ? user : runAs));
        }
    }
}
