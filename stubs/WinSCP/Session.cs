// Stand-in for WinSCP's Session, handing SFTP on to SSH.NET. The host comes from the setting
// "WinSCP.HostName" (appSettings of the program's .config, or the environment variable
// WINSCP_HOSTNAME), so a run reaches the machine the setting names; without the setting it is
// this machine (localhost). The port may be set the same way ("WinSCP.PortNumber",
// WINSCP_PORTNUMBER). The host key is taken as it is offered.
using System;
using System.Configuration;
using System.IO;
using Renci.SshNet;

namespace WinSCP
{
    public class Session : IDisposable
    {
        private SftpClient client;

        private static string Setting(string key, string variable) =>
            ConfigurationManager.AppSettings[key] ?? Environment.GetEnvironmentVariable(variable) ?? "";

        public void Open(SessionOptions options)
        {
            string host = Setting("WinSCP.HostName", "WINSCP_HOSTNAME");
            if (host == "") host = "localhost";
            int port;
            if (!int.TryParse(Setting("WinSCP.PortNumber", "WINSCP_PORTNUMBER"), out port))
                port = options.PortNumber > 0 ? options.PortNumber : 22;
            client = new SftpClient(host, port, options.UserName, options.Password);
            client.Connect();
        }

        // Downloads one remote file to the local path (a folder path keeps the remote name);
        // with remove set, the remote file is deleted afterwards.
        public TransferOperationResult GetFiles(string remotePath, string localPath, bool remove, TransferOptions options)
        {
            try
            {
                if (client == null || !client.IsConnected) throw new InvalidOperationException("Session is not opened");
                if (Directory.Exists(localPath) || localPath.EndsWith("\\") || localPath.EndsWith("/"))
                    localPath = Path.Combine(localPath, Path.GetFileName(remotePath));
                using (var file = File.Create(localPath)) client.DownloadFile(remotePath, file);
                if (remove) client.DeleteFile(remotePath);
                return new TransferOperationResult(null);
            }
            catch (Exception ex)
            {
                return new TransferOperationResult(ex);
            }
        }

        public void Close()
        {
            if (client != null && client.IsConnected) client.Disconnect();
        }

        public void Dispose()
        {
            client?.Dispose();
            client = null;
        }
    }
}
