// Replacement for edtFTPnet (EnterpriseDT.Net.Ftp.FTPConnection, FTPTransferType) with the members 005's
// Dome_TopLevel_Command.FtpAndDaily.vb calls; each call hands on to FluentFTP's FtpClient. Failures throw, as the callers expect.
using System.IO;
using FluentFTP;

namespace EnterpriseDT.Net.Ftp
{
    public enum FTPTransferType { ASCII, BINARY }

    public class FTPConnection
    {
        FtpClient client;

        public string ServerAddress { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        /// <summary>
        /// A TransferType set after Connect is ignored here until the next Connect, unlike
        /// edtFTPnet, where setting it on an open connection changes the type for later transfers.
        /// </summary>
        public FTPTransferType TransferType { get; set; } = FTPTransferType.BINARY;

        public void Connect()
        {
            client = new FtpClient(ServerAddress, UserName, Password);
            var type = TransferType == FTPTransferType.ASCII ? FtpDataType.ASCII : FtpDataType.Binary;
            client.Config.UploadDataType = type;
            client.Config.DownloadDataType = type;
            client.Connect();
        }

        public void UploadFile(string localPath, string remoteFile)
        {
            if (client.UploadFile(localPath, remoteFile, FtpRemoteExists.Overwrite) == FtpStatus.Failed)
                throw new IOException("Upload of " + localPath + " to " + remoteFile + " failed");
        }

        public void DownloadFile(string localPath, string remoteFile)
        {
            if (client.DownloadFile(localPath, remoteFile, FtpLocalExists.Overwrite) == FtpStatus.Failed)
                throw new IOException("Download of " + remoteFile + " failed");
        }

        public void DeleteFile(string remoteFile) => client.DeleteFile(remoteFile);

        public void RenameFile(string from, string to) => client.Rename(from, to);

        public void Close()
        {
            client?.Disconnect();
            client?.Dispose();
            client = null;
        }
    }
}
