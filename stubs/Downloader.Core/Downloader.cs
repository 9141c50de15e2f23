/*
 * Stand-in for Downloader.Core's Downloader component, which no registry serves; only the members that
 * 001_NovelReader sets and handles. TryDownload fetches FileURL over HTTP (HttpWebRequest, so under Mono the
 * http_proxy variable is honoured unless ProxyURL is given) on a background thread and writes it to the file
 * DownloadPath names. DownloadProgressChanged is raised on that thread after each block (the handlers marshal with
 * Invoke); DownloadError and then DownloadCompleted are raised on the thread that called TryDownload (the UI thread),
 * once IsRunning is false again, so a Completed handler can start the next file. A failed download leaves no file.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Threading;

namespace Downloader.Core
{
    public class DownloadCompleteEventArgs : EventArgs { }

    public class DownloadErrorEventArgs : EventArgs { }

    public class DownloadProgressEventArgs : EventArgs
    {
        public DownloadProgressEventArgs(long bytesRead, long totalBytes)
        {
            BytesRead = bytesRead;
            TotalBytes = totalBytes;
        }

        public long BytesRead { get; private set; }

        /// <summary>The size the server announced, or -1 when it gave none.</summary>
        public long TotalBytes { get; private set; }

        public string Message { get { return TotalBytes > 0 ? BytesRead + " / " + TotalBytes + " bytes" : BytesRead + " bytes"; } }
    }

    public class Downloader : Component
    {
        private volatile bool running;

        public string FileURL { get; set; }
        public string DownloadPath { get; set; }
        public string LoginUsername { get; set; }
        public string LoginPassword { get; set; }
        public string ProxyURL { get; set; }
        public bool IsRunning { get { return running; } }

        public event EventHandler<DownloadCompleteEventArgs> DownloadCompleted;
        public event EventHandler<DownloadErrorEventArgs> DownloadError;
        public event EventHandler<DownloadProgressEventArgs> DownloadProgressChanged;

        /// <summary>Starts downloading FileURL to DownloadPath, unless a download is already running.</summary>
        public void TryDownload()
        {
            if (running) return;
            running = true;
            SynchronizationContext caller = SynchronizationContext.Current ?? new SynchronizationContext();
            string url = FileURL, path = DownloadPath;
            new Thread(() =>
            {
                bool ok = Download(url, path);
                caller.Post(_ =>
                {
                    running = false;
                    if (!ok && DownloadError != null) DownloadError(this, new DownloadErrorEventArgs());
                    if (DownloadCompleted != null) DownloadCompleted(this, new DownloadCompleteEventArgs());
                }, null);
            }) { IsBackground = true }.Start();
        }

        private bool Download(string url, string path)
        {
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
                if (!string.IsNullOrEmpty(ProxyURL)) request.Proxy = new WebProxy(ProxyURL);
                if (!string.IsNullOrEmpty(LoginUsername)) request.Credentials = new NetworkCredential(LoginUsername, LoginPassword);
                using (WebResponse response = request.GetResponse())
                using (Stream input = response.GetResponseStream())
                using (FileStream output = File.Create(path))
                {
                    long total = response.ContentLength, read = 0;
                    byte[] buffer = new byte[16384];
                    int n;
                    while ((n = input.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        output.Write(buffer, 0, n);
                        read += n;
                        if (DownloadProgressChanged != null) DownloadProgressChanged(this, new DownloadProgressEventArgs(read, total));
                    }
                }
                return true;
            }
            catch (Exception)
            {
                if (File.Exists(path)) File.Delete(path);
                return false;
            }
        }
    }
}
