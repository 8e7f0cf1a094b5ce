// Replacement of the WinSCP .NET assembly, written for this project: only the members that
// src/Classes/FTP.cs calls. The real assembly drives the Windows program winscp.exe; this one
// hands the transfer on to the NuGet package FluentFTP (FTP, optionally with explicit TLS).
using System;
using System.IO;
using System.Collections.Generic;
using FluentFTP;

namespace WinSCP
{
    public enum Protocol { Ftp }

    public enum FtpSecure { None, ExplicitTls }

    public enum TransferMode { Binary, Ascii }

    public sealed class SessionOptions
    {
        public Protocol Protocol { get; set; }
        public FtpSecure FtpSecure { get; set; }
        public string HostName { get; set; }
        public int PortNumber { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
    }

    public sealed class TransferOptions
    {
        public TransferMode TransferMode { get; set; }
    }

    public sealed class FileTransferProgressEventArgs : EventArgs
    {
        public string FileName { get; internal set; }
        public double FileProgress { get; internal set; }
    }

    public delegate void FileTransferProgressEventHandler(object sender, FileTransferProgressEventArgs e);

    /// <summary>Failure of a session operation; Message "Connection failed." when the server can't be reached.</summary>
    public sealed class SessionException : Exception
    {
        public SessionException(string message, Exception inner) : base(message, inner) { }
    }

    public sealed class TransferOperationResult
    {
        public List<string> Transfers { get; } = new List<string>();
        public List<SessionException> Failures { get; } = new List<SessionException>();
        public bool IsSuccess { get { return Failures.Count == 0; } }

        /// <summary>Throws the first failure of the transfer, if there was one.</summary>
        public void Check()
        {
            if (!IsSuccess)
                throw Failures[0];
        }
    }

    public sealed class Session : IDisposable
    {
        FtpClient client;

        public event FileTransferProgressEventHandler FileTransferProgress;

        public void Open(SessionOptions options)
        {
            client = new FtpClient(options.HostName, options.UserName ?? "anonymous", options.Password ?? "", options.PortNumber);
            if (options.FtpSecure == FtpSecure.ExplicitTls)
            {
                client.Config.EncryptionMode = FtpEncryptionMode.Explicit;
                // winscp.exe asks the user about an unknown certificate; here every certificate is taken.
                client.ValidateCertificate += (s, e) => e.Accept = true;
            }
            try
            {
                client.Connect();
            }
            catch (Exception x)
            {
                client.Dispose();
                client = null;
                throw new SessionException("Connection failed.", x);
            }
        }

        public bool FileExists(string path)
        {
            return client.FileExists(path);
        }

        /// <summary>
        /// Uploads the local files matching localPath (a folder with a mask such as "dir\*") into the
        /// remote folder remotePath, subfolders included; remove deletes the local files sent.
        /// </summary>
        public TransferOperationResult PutFiles(string localPath, string remotePath, bool remove, TransferOptions options)
        {
            TransferOperationResult result = new TransferOperationResult();
            // The mask follows the last separator; the folder is taken as given (a Windows path works under MONO_IOMAP).
            int i = localPath.LastIndexOfAny(new[] { '\\', '/' });
            string dir = localPath.Substring(0, i);
            string mask = localPath.Substring(i + 1);
            client.Config.UploadDataType = options != null && options.TransferMode == TransferMode.Ascii ? FtpDataType.ASCII : FtpDataType.Binary;
            Put(dir, mask, remotePath.TrimEnd('/') + "/", remove, result);
            return result;
        }

        void Put(string dir, string mask, string remote, bool remove, TransferOperationResult result)
        {
            foreach (string file in Directory.GetFiles(dir, mask))
            {
                string target = remote + Path.GetFileName(file);
                try
                {
                    client.UploadFile(file, target, FtpRemoteExists.Overwrite, true, FtpVerify.None,
                        p => FileTransferProgress?.Invoke(this, new FileTransferProgressEventArgs { FileName = file, FileProgress = p.Progress / 100 }));
                    result.Transfers.Add(file);
                    if (remove)
                        File.Delete(file);
                }
                catch (Exception x)
                {
                    result.Failures.Add(new SessionException(x.Message, x));
                }
            }
            foreach (string sub in Directory.GetDirectories(dir, mask))
                Put(sub, "*", remote + Path.GetFileName(sub) + "/", remove, result);
        }

        public void Dispose()
        {
            if (client != null)
                client.Dispose();
            client = null;
        }
    }
}
