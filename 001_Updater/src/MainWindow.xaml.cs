/*
 * Downloads an update package over HTTP, extracts it over the current directory and then starts
 * the main program again. On load the window kills the main program's running processes, builds
 * the package URL and the local zip path, and starts a BackgroundWorker. The worker downloads the
 * zip, reports percentages to the progress bar and then unzips with overwrite turned on. The
 * completion handler runs on the UI thread, deletes the zip and launches the executable from the
 * current directory. m_strSrvCode must be set before the window loads, because the URL is built
 * only at that point.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.IO.Compression;
using System.Net;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.ComponentModel;

namespace Updater
{
    /// <summary>
    /// MainWindow.xaml 的交互逻辑
    /// </summary>
    public partial class MainWindow : Window
    {
        //主程序的进程名称
        private string AppProcessName = "Rainbow";
        //主程序名称
        private string AppFileName = "Rainbow.exe";
        //服务器上的升级路径
        private string UpdateFolder = "update";
        //服务器上的升级压缩包
        private string AppDownFileName = "Updater.zip";

        /// <summary>
        /// Built once in OnLoaded and read by the worker thread for both requests.
        /// </summary>
        private string m_strWebUrl;
        private string m_strLocalPath;
        private BackgroundWorker m_BackgroundWork;
        public string m_strSrvCode;

        public MainWindow()
        {
            InitializeComponent();

            //背景工作线程
            m_BackgroundWork = new BackgroundWorker();
            // ReportProgress throws unless this is true, and ProgressChanged is what moves the
            // bar.
            m_BackgroundWork.WorkerReportsProgress = true;
            m_BackgroundWork.DoWork += new DoWorkEventHandler(OnBackgroundWork_DoWork);
            m_BackgroundWork.ProgressChanged += new ProgressChangedEventHandler(OnBackgroundWork_ProgressChanged);
            m_BackgroundWork.RunWorkerCompleted += new RunWorkerCompletedEventHandler(OnBackgroundWork_RunWorkerCompleted);
        }

        /// <summary>
        /// 加载完成后处理
        /// </summary>
        private void OnLoaded(object sender, RoutedEventArgs e)
        {
            // Ends the main program so that its files are not in use when they are overwritten.
            Process[] processes = Process.GetProcessesByName(AppProcessName);
            foreach (Process process in processes)
            {
                process.Kill();
            }

            // The tick count changes on every run, so each request has a distinct query string and
            // a cached copy of an older package is not returned.
            this.m_strWebUrl = string.Format("http://{0}/{1}/{2}?t={3}",
                            this.m_strSrvCode, this.UpdateFolder, this.AppDownFileName, DateTime.UtcNow.Ticks);
            // The zip sits in the current directory, which is also the extraction target; the
            // completion handler deletes it.
            this.m_strLocalPath = Path.Combine(Environment.CurrentDirectory, this.AppDownFileName);

            //启动背景线程
            m_BackgroundWork.RunWorkerAsync();
        }

        #region 背景线程处理
        private void OnBackgroundWork_DoWork(object sender, DoWorkEventArgs e)
        {
            // This first request only reads ContentLength, which sizes the buffer and serves as
            // the denominator for progress.
            WebResponse webresponse = WebRequest.Create(new Uri(m_strWebUrl)).GetResponse();
            long filesize = webresponse.ContentLength;
            webresponse.Close();

            long startsize = 0;
            using (WebClient wc = new WebClient())
            {
                using (Stream src = wc.OpenRead(new Uri(m_strWebUrl)))
                {
                    using (Stream desc = new FileStream(m_strLocalPath, FileMode.Create, FileAccess.Write, FileShare.None))
                    {
                        int i;
                        // The buffer holds the whole reported length, so a single Read may return
                        // everything or only part of it.
                        byte[] b = new byte[filesize];
                        while ((i = src.Read(b, 0, b.Length)) > 0)
                        {
                            desc.Write(b, 0, i);
                            startsize += i;
                            // For example, with a 2,000,000-byte buffer and 500,000 bytes written
                            // so far, the value is 25.
                            int value = (int)((double)startsize / b.Length * 100.0);
                            m_BackgroundWork.ReportProgress(value);
                        }
                        desc.Close();
                    }
                    src.Close();
                }
            }

            //覆盖更新
            UnzipFile(m_strLocalPath, System.Environment.CurrentDirectory, true);
        }

        /// <summary>
        /// BackgroundWorker raises this on the UI thread, so StateBar can be set directly.
        /// </summary>
        private void OnBackgroundWork_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            //进度更新
            StateBar.Value = e.ProgressPercentage;
        }

        /// <summary>
        /// By now UnzipFile's using block has closed the archive, so File.Delete can remove the
        /// zip.
        /// </summary>
        private void OnBackgroundWork_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            //更新完成
            StateBar.Value = 100.0;

            //删除自动升级文件
            System.IO.File.Delete(m_strLocalPath);

            //重新启动
            ProcessStartInfo startupInfo = new ProcessStartInfo();
            // Launches the executable from the same current directory that the update was
            // extracted into.
            startupInfo.FileName = Environment.CurrentDirectory + "\\" + AppFileName;
            Process.Start(startupInfo);
        }
        #endregion

        #region ZIP压缩和解压缩库
        //zip压缩文件夹
        public bool ZipDirectory(string directoryPath, string outputZipPath)
        {
            try
            {
                //如果压缩文件存在,那么删除.
                if (System.IO.File.Exists(outputZipPath))
                {
                    System.IO.File.Delete(outputZipPath);
                }

                // CreateFromDirectory throws when the output already exists, which is why the old
                // file is deleted above; any exception makes this method return false.
                ZipFile.CreateFromDirectory(directoryPath, outputZipPath);
                return true;
            }
            catch
            {
                return false;
            }
        }

        //zip解压缩文件
        public void UnzipFile(string sourceZipFilePath, string destinationDirectoryName, bool overwrite = false)
        {
            // The archive stays open until the using block ends and is closed even when an entry
            // throws.
            using (ZipArchive archive = ZipFile.Open(sourceZipFilePath, ZipArchiveMode.Read))
            {
                // 如果不允许覆盖跳过后面的处理
                if (!overwrite)
                {
                    // Without overwrite, ExtractToDirectory throws if any target file already
                    // exists.
                    archive.ExtractToDirectory(destinationDirectoryName);
                    return;
                }

                // 解压至的目标文件夹的完整路径
                string destinationFullDirectoryName = Directory.CreateDirectory(destinationDirectoryName).FullName;

                // 遍历压缩包内的每个条目
                foreach (ZipArchiveEntry entry in archive.Entries)
                {
                    //完整路径
                    string entryFullName = Path.GetFullPath(Path.Combine(destinationFullDirectoryName, entry.FullName));
                    // Each entry is resolved against the target first, so an entry such as
                    // "../x.dll" that lands outside it throws. This check runs before the
                    // Resources skip, so skipped entries are checked too.
                    if (!entryFullName.StartsWith(destinationFullDirectoryName.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase))
                        throw new IOException("Entry is outside the target directory: " + entry.FullName);

                    //获取文件名的目录部分
                    string entryFilePath = Path.GetDirectoryName(entryFullName);

                    // 忽略资源目录,不需要覆盖.
                    if (entry.FullName.StartsWith("Resources/"))
                        continue;

                    // 如果目标文件夹不存在,先创建文件夹
                    if (!Directory.Exists(entryFilePath))
                    {
                        Directory.CreateDirectory(entryFilePath);
                    }

                    // 忽略文件夹
                    if (string.IsNullOrEmpty(Path.GetFileName(entryFullName)))
                        continue;

                    //解压文件,第3个参数是覆盖
                    entry.ExtractToFile(entryFullName, true);
                }
            }
        }
        #endregion
    }
}
