// Stand-in for EnterpriseDT's edtFTPnet/PRO FTP client (EnterpriseDT.Net.Ftp.ExFTPConnection,
// FTPFile), with only the members VALRETRO calls; the transfers hand on to FtpWebRequest.
// The real library refuses to connect without a licence key issued to LicenseOwner. This
// stand-in holds no licence, so its check refuses every key, as the real one does for a key
// it did not issue.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;

namespace EnterpriseDT.Net.Ftp
{
    /// <summary>
    /// A file on the FTP server.
    /// </summary>
    public class FTPFile
    {
        /// <summary>A file of the given name.</summary>
        public FTPFile(string name)
        {
            Name = name;
        }

        /// <summary>The file's name.</summary>
        public string Name { get; private set; }
    }

    /// <summary>
    /// A licence key that the library does not accept.
    /// </summary>
    public class LicenseException : Exception
    {
        /// <summary>An exception with the given message.</summary>
        public LicenseException(string message) : base(message) { }
    }

    /// <summary>
    /// A connection to an FTP server.
    /// </summary>
    public class ExFTPConnection
    {
        private string directory = "";

        /// <summary>The owner the licence key was issued to.</summary>
        public string LicenseOwner { get; set; }
        /// <summary>The licence key.</summary>
        public string LicenseKey { get; set; }
        /// <summary>The server's host name or address.</summary>
        public string ServerAddress { get; set; }
        /// <summary>The user to log in as.</summary>
        public string UserName { get; set; }
        /// <summary>The user's password.</summary>
        public string Password { get; set; }
        /// <summary>True from a successful Connect until Close.</summary>
        public bool IsConnected { get; private set; }

        /// <summary>
        /// Checks the licence before logging in; with no licence held here, every key is refused.
        /// </summary>
        public void Connect()
        {
            throw new LicenseException("The licence key is not valid for " + LicenseOwner + ".");
        }

        /// <summary>Moves to the given directory, relative to the current one.</summary>
        public void ChangeWorkingDirectory(string dir)
        {
            CheckConnected();
            directory = dir.StartsWith("/") ? dir.TrimEnd('/') : (directory + "/" + dir).TrimEnd('/');
        }

        /// <summary>The names of the files in the current directory.</summary>
        public string[] GetFiles()
        {
            CheckConnected();
            List<string> names = new List<string>();
            using (StreamReader reader = new StreamReader(Request(WebRequestMethods.Ftp.ListDirectory, "").GetResponseStream()))
            {
                string line;
                while ((line = reader.ReadLine()) != null)
                    if (line.Length > 0) names.Add(line);
            }
            return names.ToArray();
        }

        /// <summary>The files in the current directory.</summary>
        public FTPFile[] GetFileInfos()
        {
            return Array.ConvertAll(GetFiles(), n => new FTPFile(n));
        }

        /// <summary>Downloads the remote file of the current directory to the local path.</summary>
        public void DownloadFile(string localPath, string remoteFile)
        {
            CheckConnected();
            using (Stream remote = Request(WebRequestMethods.Ftp.DownloadFile, remoteFile).GetResponseStream())
            using (FileStream local = File.Create(localPath))
                remote.CopyTo(local);
        }

        /// <summary>Ends the connection.</summary>
        public void Close()
        {
            IsConnected = false;
        }

        private void CheckConnected()
        {
            if (!IsConnected) throw new InvalidOperationException("Not connected.");
        }

        private WebResponse Request(string method, string file)
        {
            FtpWebRequest request = (FtpWebRequest)WebRequest.Create("ftp://" + ServerAddress + directory + "/" + file);
            request.Method = method;
            request.Credentials = new NetworkCredential(UserName, Password);
            return request.GetResponse();
        }
    }
}
