/*
 * Updates an installed application's files. Each name:URL command-line argument becomes an entry
 * in dict, which is downloaded into a temporary folder under local application data and then
 * copied beside this executable. Proceed calls ProcessUpdate, which takes the first entry, stops
 * the Raltalio service for certain file names and passes the entry to StartDownload. StartDownload
 * reads the HTTP headers and runs DownloadFile on a BackgroundWorker. On completion the entry is
 * removed and ProcessUpdate runs again, so files are fetched one at a time. Once dict is empty,
 * the service is restarted, the temporary folder deleted, extra programs and URLs launched, and
 * the main executable started before the window closes.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using System.ComponentModel;
using System.ServiceProcess;
using System.Diagnostics;

namespace RaltalioUpdater
{
    /// <summary>
    /// RaltalioUpdateMain.xaml の相互作用ロジック
    /// </summary>
    public partial class RaltalioUpdateMain : Window
    {
        // Contoolbox
        private bool boolIsDragged;
        private bool boolIsControlBox;

        /// <summary>
        /// Pending downloads, keyed by target file name, with the download URL as value.
        /// ProcessUpdate works on the entry First returns, and the callbacks remove that same
        /// entry, so an empty dict means every file has been handled.
        /// </summary>
        Dictionary<string, string> dict = new Dictionary<string, string>();

        /// <summary>
        /// Folder of the running executable, with a trailing backslash. Downloaded files are copied
        /// here, and mainexe and execute names are resolved against it.
        /// </summary>
        private string app_path;
        private string cache_path;
        private string tmp_path;
        /// <summary>
        /// Stays empty unless a mainexe argument is given, and in that case the constructor closes
        /// the window.
        /// </summary>
        private string main_exe = "";

        /// <summary>
        /// Full paths from execute arguments and URLs from url arguments. Both are passed to
        /// Process.Start after all files are updated.
        /// </summary>
        private List<string> exec_args;
        private List<string> urls_args;

        /// <summary>
        /// Set by the Cancel button and read only between files, so the running download finishes
        /// first. RunWorkerCompleted clears it again.
        /// </summary>
        private bool is_cancel;

        ////////////////////////////////////////////
        // RaltalioUpdateMain
        ////////////////////////////////////////////
        public RaltalioUpdateMain()
        {
            InitializeComponent();
            this.StateChanged += new EventHandler(Raltalio_StateChanged);

            // Paths
            cache_path = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + @"\Raltalio\";
            // Nested in the cache folder and ending in a backslash, so file names can be appended
            // directly.
            tmp_path = cache_path + @"tmp.update\";
            app_path = Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) + @"\";

            // Init List
            exec_args = new List<string>();
            urls_args = new List<string>();

            // Check Double process
            if (Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).Length > 1)
            {
                // GetProcessesByName also returns this process, so more than one match means
                // another copy is already running.
                MessageBox.Show("Raltalio update already running.", "Raltalio"
                                                                , MessageBoxButton.OK
                                                                , MessageBoxImage.Exclamation);
                this.Close();
                return;
            }

            // Check Raltalio Run ?
            Process[] processes = null;
            processes = Process.GetProcessesByName("Raltalio");
            if (processes.Length > 0)
            {
                // Only the first process named Raltalio is killed; any further matches keep
                // running.
                processes[0].Kill();
            }

            // Check Paths
            if (!Directory.Exists(tmp_path))
            {
                Directory.CreateDirectory(tmp_path);
            }

            // Check Argument
            try
            {
                // Element 0 is the executable path, so a count of one or less means no arguments
                // were passed.
                var pars = Environment.GetCommandLineArgs();
                if (pars.Count() <= 1)
                {
                    // None arguments
                    this.Close();
                    return;
                }
                else
                {
                    // The executable path is parsed too. A drive path splits at its colon into two
                    // parts whose first part matches neither mainexe nor execute, so it is
                    // ignored.
                    foreach (string arg in pars)
                    {
                        var values = arg.Split(":".ToCharArray());
                        if (arg.Contains(":") && values.Count() == 3)
                        {
                            // Update
                            if (values[0].ToLower().Trim() == "url")
                            {
                                // A url key, matched case-insensitively, queues a page to open
                                // after the update rather than a file to download.
                                urls_args.Add( values[1].Trim() + ":" + values[2].Trim() );
                            }
                            else
                            {
                                // Keys are trimmed but keep their case, which matters for the
                                // exact switch in ProcessUpdate. A repeated name throws from Add,
                                // and the catch closes the window.
                                dict.Add(values[0].Trim(), values[1].Trim() + ":" + values[2].Trim());
                            }
                        }
                        else
                        {
                            // Setting
                            if (values[0].ToLower().Trim() == "mainexe")
                            {
                                // mainexe
                                main_exe = app_path + values[1];
                            }
                            else if (values[0].ToLower().Trim() == "execute")
                            {
                                // execute
                                exec_args.Add( app_path + values[1].Trim() );
                            }
                        }
                    }

                    // Check main_exe
                    if (main_exe.Trim() == "")
                    {
                        // A mainexe argument is required, because the final step starts that
                        // program.
                        this.Close();
                        return;
                    }
                }
            }
            catch (Exception)
            {
                this.Close();
            }
        }

        #region Window Control side
        // Window Move
        private void StartWindowDragByTitle(object sender, MouseButtonEventArgs e)
        {
            // DragMove needs the left button down and returns only after the drag ends, so the
            // flag is set afterwards.
            if (e.LeftButton == MouseButtonState.Pressed)
            {
                this.DragMove();

                this.boolIsDragged = true;
            }
        }

        // Control Button Clicked
        private void ControlBox_Click(object sender, RoutedEventArgs e)
        {
            // Sets the Controlbox Clicked
            this.boolIsControlBox = true;

            // Select Controlbox
            if (sender == this.btnControlBox_Minimize)
            {
                // ControlBox Minimize
                this.WindowState = WindowState.Minimized;
            }
            else if (sender == this.btnControlBox_Maximize)
            {
                // ControlBox Maximize Normalize
                if (this.WindowState == WindowState.Maximized)
                {
                    this.WindowState = WindowState.Normal;
                    this.stkControlBox.Margin = new Thickness(0, 0, 15, 0);
                }
                else
                {
                    this.WindowState = WindowState.Maximized;
                    this.stkControlBox.Margin = new Thickness(0, 3, 0, 0);
                }
            }
            else if (sender == this.btnControlBox_Close)
            {
                // ControlBox Close
                this.Close();
            }
        }

        // State Changed
        private void Raltalio_StateChanged(object sender, EventArgs e)
        {
            this.boolIsControlBox = false;
        }
        #endregion

        ////////////////////////////////////////////
        // btnLoad_Click
        ////////////////////////////////////////////
        private void btnLoad_Click(object sender, RoutedEventArgs e)
        {
            // The button text doubles as the state: Proceed starts the update and turns the button
            // into Cancel, while Cancel requests a stop. Any other text does nothing.
            switch (btnLoad.Content.ToString().ToLower())
            {
                case "proceed":
                    btnLoad.Content = "Cancel";
                    ProcessUpdate(dict);
                    break;
                case "cancel":
                    tblLoadingDetails.Text = "Cancelling...";
                    // The button stays disabled until ResetControls, which RunWorkerCompleted
                    // calls once the current file finishes and it sees the flag.
                    btnLoad.IsEnabled = false;
                    is_cancel = true;
                    break;
            }
        }

        ////////////////////////////////////////////
        // ProcessUpdate
        ////////////////////////////////////////////
        private void ProcessUpdate(Dictionary<string, string> dict)
        {
            try
            {
                // Try Stop Service
                using ServiceController service = new ServiceController("Raltalio");
                KeyValuePair<string, string> pair;

                // An empty dict means every download has finished, which leads to the final
                // branch.
                if (dict.Count > 0)
                {
                    pair = dict.First();
                    // The key is matched exactly and case-sensitively. For these names the
                    // Raltalio service is stopped and given up to one minute to reach Stopped;
                    // WaitForStatus throws if it does not. Other files are downloaded without
                    // touching the service.
                    switch (pair.Key)
                    {
                        case "tv.lighthouse.dll":
                        case "vuesrv.core.dll":
                        case "vuesrv.exe":
                        case "vuesrv.exe.config":
                        case "vuesrv.hub.dll":
                            try
                            {
                                if (service.Status != ServiceControllerStatus.Stopped)
                                {
                                    service.Stop();
                                    service.WaitForStatus(ServiceControllerStatus.Stopped, new TimeSpan(0, 1, 0));
                                }
                            }
                            catch (Exception ex)
                            {
                                throw ex;
                            }
                            break;
                    }

                    // Start Dowmload
                    StartDownload(pair);
                }
                else
                {
                    // The button is disabled so that no Cancel can arrive while the finishing
                    // steps run.
                    btnLoad.IsEnabled = false;
                    tblLoadingDetails.Text = "Configuring updates...";

                    if (service.Status != ServiceControllerStatus.Running)
                    {
                        service.Start();
                    }
                    // Returns at once if the service is already running, and throws if it is not
                    // Running after one minute.
                    service.WaitForStatus(ServiceControllerStatus.Running, new TimeSpan(0, 1, 0));

                    // Delete update Files
                    if (Directory.Exists(tmp_path))
                    {
                        // Removes the downloaded copies together with the folder; the constructor
                        // recreates the folder on the next run.
                        Directory.Delete(tmp_path, true);
                    }

                    // Call ... Arguments
                    if (exec_args.Count() > 0)
                    {
                        foreach (string filename in exec_args)
                        {
                            Process.Start(filename);                        
                        }
                    }

                    // Open URL ... Arguments
                    if (urls_args.Count() > 0)
                    {
                        foreach (string url in urls_args)
                        {
                            Process.Start(url);                        
                        }
                    }

                    // Starting Raltalio
                    Process p = new Process();
                    p.StartInfo.FileName = main_exe;
                    p.StartInfo.Arguments = "updated:1";
                    p.Start();

                    // Update Completion
                    btnLoad.IsEnabled = true;

                    // Bye Bye
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        ////////////////////////////////////////////
        // StartDownload
        ////////////////////////////////////////////
        private void StartDownload(KeyValuePair<string, string> k)
        {
            // The entry's value is the download URL. Its key is the file name used for both the
            // temporary and the installed path.
            string _file = k.Value;
            string size = "";
            long iSize = 0;

            try
            {
                // Get Header
                WebHeaderCollection header = GetHeader(_file);
                // GetHeader either returns headers or throws. The else branch moves on to the next
                // entry only if no header collection comes back.
                if (header != null)
                {
                    size = header["content-length"];
                    // A missing or unparsable content-length leaves iSize at 0, and DownloadFile
                    // then falls back to the length of the GET response.
                    if (!long.TryParse(size, out iSize))
                    {
                        iSize = 0;
                    }

                    tblLoadingDetails.Text = "PLease wait while updating...";
                    // A new worker is created for each file and stored in the field that
                    // DownloadFile reports progress through.
                    _bkDownload = new BackgroundWorker();
                    _bkDownload.WorkerReportsProgress = true;
                    _bkDownload.WorkerSupportsCancellation = true;
                    _bkDownload.DoWork += new DoWorkEventHandler(_bkDownload_DoWork);
                    _bkDownload.RunWorkerCompleted += new RunWorkerCompletedEventHandler(_bkDownload_RunWorkerCompleted);
                    _bkDownload.ProgressChanged += new ProgressChangedEventHandler(_bkDownload_ProgressChanged);
                    // Argument order is temporary path, installed path, URL, size.
                    // _bkDownload_DoWork unpacks by these indexes and casts the size back to long.
                    _bkDownload.RunWorkerAsync(new object[] { tmp_path + k.Key, app_path + k.Key, k.Value, iSize });
                }
                else
                {
                    // Next
                    if (this.dict.Count > 0 && !is_cancel)
                    {
                        // Removes the same entry ProcessUpdate just took, since dict has not
                        // changed in between.
                        this.dict.Remove(this.dict.First().Key);
                        ProcessUpdate(this.dict);
                    }
                }
            }
            catch (WebException ex)
            {
                // Errors are told apart by message text. For this exact 404 text the entry stays,
                // no next file starts and the controls are not reset.
                if (ex.Message == "The remote server returned an error: (404) Not Found.")
                {
                    // Ignore 404 errors.
                }
                else if ( ex.Message.ToLower().StartsWith("unable to connect url"))
                {
                    // Matches the message GetHeader throws when a name lookup fails.
                    MessageBox.Show("Unable to connect update server, please check your internet connection and try again."
                                    , "Raltalio"
                                    , MessageBoxButton.OK
                                    , MessageBoxImage.Error);

                    ResetControls();

                }
                else if (ex.Message.StartsWith("Invalid Feed URL: (404) Not Found"))
                {
                    // Skip the missing file
                    dict.Remove(k.Key);
                    // A file missing on the server is dropped and the next entry is processed.
                    // is_cancel is not checked on this path.
                    ProcessUpdate(dict);
                }
                else if (ex.Message.ToLower().Contains("unable to read data from the transport connection"))
                {
                    MessageBox.Show("Unable to connect update server, please check your internet connection and try again."
                                    , "Raltalio"
                                    , MessageBoxButton.OK
                                    , MessageBoxImage.Error);
                    ResetControls();
                }
                else if (ex.Message.ToLower().Contains("operation is not valid due to the current state of the object"))
                {
                    MessageBox.Show("Unable to connect update server, please check your internet connection and try again."
                                    , "Raltalio"
                                    , MessageBoxButton.OK
                                    , MessageBoxImage.Error);
                    ResetControls();
                }
                else
                {
                    MessageBox.Show(ex.Message, "Raltalio", MessageBoxButton.OK, MessageBoxImage.Error);
                    ResetControls();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        ////////////////////////////////////////////
        // _bkDownload_DoWork
        ////////////////////////////////////////////
        private void _bkDownload_DoWork(object sender, DoWorkEventArgs e)
        {
            object[] o = e.Argument as object[];
            DownloadFile((string)o[0], (string)o[1], (string)o[2], (long)o[3]);
        }

        ////////////////////////////////////////////
        // _bkDownload_ProgressChanged
        ////////////////////////////////////////////
        private void _bkDownload_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            dnState state = (dnState)e.UserState;

            // ダウンロードするファイルのサイズがゼロ
            if (state.size == 0)
            {
                // When the size is unknown, the bar animates and the text is left unchanged.
                this.progressDownload.IsIndeterminate = true;
                return;
            }

            // Progress bar が完了したのち複数のファイルをダウンロードした場合
            if (progressDownload.Maximum > 0 && progressDownload.Maximum != state.size)
            {
                if (this.progressDownload.IsIndeterminate == true)
                {
                    this.progressDownload.IsIndeterminate = false;
                }

                // Progress bar に各ファイルの大きさセット
                this.progressDownload.Maximum = state.size;
            }

            // Shows kilobytes in 1024-byte units: downloaded is rounded and size is truncated. For
            // 1536 of 250000 bytes the text is 2 / 244 kb, because Math.Round rounds 1.5 to the
            // even 2.
            this.tblProgress.Text = Math.Round((double)state.downloaded / 1024, 0).ToString() + " / " + (state.size / 1024).ToString() + " kb";
            this.progressDownload.Value = state.downloaded;
        }

        ////////////////////////////////////////////
        // _bkDownload_RunWorkerCompleted
        ////////////////////////////////////////////
        private void _bkDownload_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            this.progressDownload.IsIndeterminate = false;
            this.progressDownload.Minimum = 0;
            this.progressDownload.Maximum = 100;
            this.progressDownload.Value = 0;

            if (e.Error == null)
            {
                // Next
                if (this.dict.Count > 0 && !is_cancel)
                {
                    // Advances the queue only after a successful download that was not cancelled.
                    // This handler runs on the UI thread, so ProcessUpdate can update controls.
                    this.dict.Remove(this.dict.First().Key);
                    ProcessUpdate(this.dict);
                }
            }
            else
            {
                // On failure the entry stays in dict and the button returns to Proceed, so a retry
                // begins with the same file.
                MessageBox.Show(e.Error.Message, "Raltalio", MessageBoxButton.OK, MessageBoxImage.Error);
                ResetControls();
            }

            // After a cancel, the file that just finished is not removed from dict, so the next
            // Proceed downloads it again.
            if (is_cancel)
            {
                is_cancel = false;

                ResetControls();
            }
        }

        private void ResetControls()
        {
            this.progressDownload.IsIndeterminate = false;
            this.progressDownload.Minimum = 0;
            this.progressDownload.Maximum = 100;
            this.progressDownload.Value = 0;
            this.tblProgress.Text = "";
            this.tblLoadingDetails.Text = "";
            btnLoad.Content = "Proceed";
            btnLoad.IsEnabled = true;
            
        }
        /// <summary>
        /// The current download's worker. DownloadFile reports progress through this field, so it
        /// must be set before RunWorkerAsync.
        /// </summary>
        BackgroundWorker _bkDownload;

        ////////////////////////////////////////////
        // struct dnState
        ////////////////////////////////////////////
        private struct dnState
        {
            /// <summary>
            /// Bytes counted so far, capped at the known size. Stays 0 when the HEAD request gave
            /// no length.
            /// </summary>
            public long downloaded;
            public long size;            
        }

        ////////////////////////////////////////////
        // DownloadFile
        ////////////////////////////////////////////
        private void DownloadFile(string file, string target, string url, long maxProgress)
        {
            using FileStream fs = new FileStream(file, FileMode.Create);
            // The temporary file is opened with FileMode.Create, which truncates any earlier copy.
            // Keep-alive is off, as for the HEAD request.
            HttpWebRequest req = (HttpWebRequest)WebRequest.Create(url);
            req.KeepAlive = false;

            using (HttpWebResponse res = (HttpWebResponse)req.GetResponse())
            {
                Stream resStream = null;
                byte[] buffer = new byte[1000];    // Stream バッファサイズ
                int readSize = 0;                  // 読み込みサイズ
                try
                {
                    resStream = req.GetResponse().GetResponseStream();
                    dnState state;
                    state.downloaded = 0;
                    state.size = 0;

                    // マックス値
                    int progress = 0;
                    // The size comes from the HEAD content-length if positive, otherwise from the
                    // GET response's ContentLength, otherwise 0.
                    if (maxProgress <= 0)
                    {
                        if (res.ContentLength <= 0)
                        {
                            state.size = 0;
                        }
                        else
                        {
                            state.size = res.ContentLength;
                        }
                    }
                    else
                    {
                        state.size = maxProgress;
                    }

                    // ダウンロード処理
                    do
                    {
                        // ストリームから読み込み
                        readSize = resStream.Read(buffer, 0, 1000);
                        // ファイルへ書き込み
                        fs.Write(buffer, 0, readSize);

                        // マックス値が分かっている場合
                        if (maxProgress > 0)
                        {
                            // Progress の値がmax越えないようにする
                            if ((progress + readSize) <= maxProgress)
                            {
                                // Progress only advances while the total stays within maxProgress.
                                // For example, with 2500, reads of 1000, 1000 and 500 reach 2500,
                                // and any further bytes leave it there.
                                progress = progress + readSize;
                            }
                            state.downloaded = progress;
                        }

                        // Report on Progress
                        _bkDownload.ReportProgress(0, state);

                    } while (readSize != 0);                                // 読み込みが終了するまでループ
                    fs.Close();

                    // Special RaltalioUpdater.exe process

                    FileInfo fi = new FileInfo(file);
                    // The updater's own executable is not copied over the target. It is moved next
                    // to it with an underscore prefix, as _RaltalioUpdater.exe, and File.Move
                    // throws if that name already exists.
                    if (fi.Name == "RaltalioUpdater.exe")
                    {
                        FileInfo ufi = new FileInfo(target);

                        // かえちゃうもんね
                        File.Move(file, ufi.DirectoryName + @"\_" + fi.Name);
                    }
                    else
                    {
                        File.Copy(file, target, true);
                    }
                    resStream.Close();
                }
                catch (Exception ex)
                {
                    throw ex;
                }
                finally
                {
                    resStream = null;
                    req.Abort();
                    req = null;
                }                
            }
        }

        ////////////////////////////////////////////
        // GetHeader
        ////////////////////////////////////////////
        private WebHeaderCollection GetHeader(String url)
        {
            HttpWebRequest req = null;

            try
            {
                req = WebRequest.Create(url) as HttpWebRequest;
                req.KeepAlive = false;
                // HEAD fetches only headers, so StartDownload can read the size before
                // downloading.
                req.Method = "HEAD";

                using (var resp = (HttpWebResponse)req.GetResponse())
                using (var sr = new StreamReader(resp.GetResponseStream()))
                {
                    return resp.Headers;
                }
            }
            catch (WebException ex)
            {
                // Runs on the UI thread, so the status text can be set here. A failed name lookup
                // becomes a WebException that StartDownload recognises by its text.
                if( ex.Status == WebExceptionStatus.NameResolutionFailure)
                {
                    // Unable to connect URL
                    tblLoadingDetails.Text = "ERROR: Unable to connect...";
                    throw new WebException("Unable to connect URL : '" + url + "'");
                }
                else if (ex.Message == "The remote server returned an error: (404) Not Found.")
                {
                    // Invalid File URL
                    tblLoadingDetails.Text = "ERROR: 404 Not Found";
                    // A 404 becomes the Invalid Feed URL message, and StartDownload handles it by
                    // skipping this file.
                    throw new WebException("Invalid Feed URL: (404) Not Found");
                }
                else
                {
                    throw;
                }
            }
            finally
            {
                req.Abort();
                req = null;
            }
        }
    }
}
