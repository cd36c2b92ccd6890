/*
 * Drives the splash dialog at startup. Once the window loads, a BackgroundWorker verifies the
 * application and user databases, calls DataAccessLayerRaw.PurgeLostTwitters, and then checks a
 * remote XML manifest for updates. Progress comes back through ReportProgress: a string state
 * becomes LoadingText, and a ChangeLog state is handed to CheckingCompleted listeners. Percentage
 * 0 without a ChangeLog shows a database error and shuts the application down. If newer files are
 * listed, the external updater is started and the application exits; otherwise the change log is
 * delivered. When the worker finishes, OnClosing is raised, or CheckingCompleted with an empty log
 * if DoWork threw.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Reflection;
using System.Windows;
using System.Xml;
using Raltalio.Common.Vars;
using Raltalio.ErrorReporter;
using Raltalio.Model;
using Vue;
using Vue.Intrn;

namespace Raltalio.ViewModel
{
    /// <summary>
    /// Listeners should subscribe to CheckingCompleted and OnClosing before OnWindowLoaded is
    /// called, because either event may end the splash phase and earlier raises reach no one.
    /// </summary>
    public class DialogSplashViewModel : WorkspaceViewModel, ISplash, INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // The handler is copied to a local so that a subscriber leaving between the null check
            // and the call cannot cause a NullReferenceException.
            PropertyChangedEventHandler handler = PropertyChanged;
            if (handler != null)
            {
                var e = new PropertyChangedEventArgs(propertyName);
                handler(this, e);
            }
        }

        /// <summary>
        /// Listeners get an empty ChangeLog when a manifest cannot be fetched, when the check
        /// throws, or when DoWork fails.
        /// </summary>
        public delegate void CheckingCompletedHandler(ChangeLog log);
        public event CheckingCompletedHandler CheckingCompleted;

        /// <summary>
        /// OnClosing is raised when the worker finishes without an exception, including when no
        /// manifest entry matched this version.
        /// </summary>
        public event EventHandler OnClosing;

        BackgroundWorker _bkUpdateWorker;
        /// <summary>
        /// When true, private manifest entries are chosen instead of public ones.
        /// </summary>
        private bool _is_bleeding;

        public DialogSplashViewModel(bool is_bleeding = false)
        {
            LoadingText = "Loading...";
            _is_bleeding = is_bleeding;
        }

        #region Properties

        private string _LoadingText;
        public string LoadingText
        {
            get
            {
                return _LoadingText;
            }
            set
            {
                _LoadingText = value;
                OnPropertyChanged("LoadingText");
            }
        }

        #endregion /Properties


        #region Actions
        /// <summary>
        /// Each call builds a fresh worker and passes the bleeding flag to DoWork as the worker
        /// argument. BackgroundWorker raises progress and completion events through the
        /// synchronization context captured at RunWorkerAsync, so calling this on the UI thread
        /// lets those handlers touch the UI.
        /// </summary>
        public void OnWindowLoaded(object param)
        {
            #region BackgroundWorker

            _bkUpdateWorker = new BackgroundWorker();
            _bkUpdateWorker.WorkerReportsProgress = true;
            _bkUpdateWorker.WorkerSupportsCancellation = true;
            _bkUpdateWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(_bkUpdateWorker_RunWorkerCompleted);
            _bkUpdateWorker.ProgressChanged += new ProgressChangedEventHandler(_bkUpdateWorker_ProgressChanged);
            _bkUpdateWorker.DoWork += new DoWorkEventHandler(_bkUpdateWorker_DoWork);
            _bkUpdateWorker.RunWorkerAsync(_is_bleeding);
            #endregion
        }
        /// <summary>
        /// Runs on a thread-pool thread. The database checks come first. A failed check reports
        /// percentage 0 with a string, which ProgressChanged treats as fatal. Any exception thrown
        /// here ends the worker and reaches RunWorkerCompleted as e.Error.
        /// </summary>
        private void _bkUpdateWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            try
            {
                _bkUpdateWorker.ReportProgress(1, "Please wait" + Environment.NewLine + "verifying database...");
                if (!VerifyDB())
                {
                    _bkUpdateWorker.ReportProgress(0, "Please wait" + Environment.NewLine + "verifying database...");
                }
                DataAccessLayerRaw.PurgeLostTwitters();

                _bkUpdateWorker.ReportProgress(1,"Please wait" + Environment.NewLine + "checking updates...");
                // This is the boxed _is_bleeding value that OnWindowLoaded passed in.
                bool is_bleeding = (bool)e.Argument;
                CheckUpdate(is_bleeding);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        private void _bkUpdateWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // Percentage 0 is fatal only with a non-ChangeLog state. CheckUpdate also reports 0
            // with an empty ChangeLog when a manifest cannot be fetched, and that case only
            // forwards the empty log.
            if (e.ProgressPercentage == 0 && !(e.UserState is ChangeLog))
            {
                MessageBox.Show(MessageVars.msg_AppDBConnectionError, MessageVars.msg_Caption, MessageBoxButton.OK, MessageBoxImage.Stop);
                if (Application.Current != null)
                {
                    Application.Current.Shutdown();
                }
            }
            // A fatal string state still updates LoadingText once the message box is dismissed.
            if (e.UserState is string)
            {
                LoadingText = e.UserState.ToString();
            }
            else if (e.UserState is ChangeLog)
            {
                if (CheckingCompleted != null)
                {
                    CheckingCompleted((ChangeLog)e.UserState);
                }
            }
        }
        private void _bkUpdateWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            LoadingText = "Please wait" + Environment.NewLine + "loadig application...";
            // Handlers are detached and the worker is disposed and released; OnWindowLoaded builds
            // a new one if it runs again.
            _bkUpdateWorker.RunWorkerCompleted -= _bkUpdateWorker_RunWorkerCompleted;
            _bkUpdateWorker.ProgressChanged -= _bkUpdateWorker_ProgressChanged;
            _bkUpdateWorker.DoWork -= _bkUpdateWorker_DoWork;
            _bkUpdateWorker.Dispose();
            _bkUpdateWorker = null;

            //ACTION
            if (e.Error != null)
            {                
                // Exceptions escaping DoWork, such as from the database checks or the purge call,
                // end here. CheckUpdate's own failures are caught inside it and do not reach this
                // branch.
                CheckingCompleted(new ChangeLog());
            }
            else
            {
                // Reached on success, including when CheckUpdate already forwarded a log through
                // ProgressChanged, or returned early because no manifest entry matched.
                if (OnClosing != null)
                {
                    OnClosing(this, EventArgs.Empty);
                }
            }
        }

        private bool VerifyDB()
        {

            // The non-short-circuit & runs the user database check even when the application
            // database check fails; true results only when both pass.
            if (DataAccessLayer.VerifyAppDB() & DataAccessLayer.VerifyUserDB())            
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Download counters: size holds the expected byte count, or -1 when it is unknown.
        /// </summary>
        struct dnState
        {
            public long downloaded;
            public long size;
        }
        /// <summary>
        /// Guards paths built from manifest file names. Both paths are normalized with GetFullPath,
        /// and the base gets exactly one trailing separator, so a sibling such as C:\App2 does not
        /// match base C:\App. Example: base C:\App and path C:\App\..\x.dll resolve to C:\App\ and
        /// C:\x.dll, giving false. Case is ignored.
        /// </summary>
        private static bool IsInsideFolder(string baseFolder, string path)
        {
            string root = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            return Path.GetFullPath(path).StartsWith(root, StringComparison.OrdinalIgnoreCase);
        }
        /// <summary>
        /// Downloads url into a MemoryStream in 1000-byte chunks until Read returns 0. The returned
        /// stream is left positioned at its end and is owned by the caller. maxProgress is the
        /// expected size; zero or less falls back to the response ContentLength, and -1 is used
        /// when that is unknown too.
        /// </summary>
        private MemoryStream DownloadUpdateXML(string url, long maxProgress)
        {
            MemoryStream ms = new MemoryStream();

            //FILE
            HttpWebRequest httpRequest = (HttpWebRequest)WebRequest.Create(url);
            httpRequest.UserAgent = Dec.commUserAgent;
            httpRequest.Timeout = 10000;//10 seconds
            // With KeepAlive off, the connection is closed after this response instead of being
            // kept for reuse.
            httpRequest.KeepAlive = false;

            using (HttpWebResponse response = (HttpWebResponse)httpRequest.GetResponse())
            {
                Stream resStream = null;
                bool noSizeCounter = false;
                byte[] buffer = new byte[1000];
                int n = 0;
                try
                {
                    resStream = httpRequest.GetResponse().GetResponseStream();

                    //Progress bar 
                    dnState state = new dnState();
                    int work = 0;
                    if (maxProgress <= 0)
                    {
                        if (response.ContentLength <= 0)
                        {
                            noSizeCounter = true; //Use counter like clásical download bar
                            maxProgress = -1;
                            state.size = maxProgress;
                        }
                        else
                        {
                            maxProgress = response.ContentLength;
                            state.size = maxProgress;
                        }
                    }
                    else
                    {
                        state.size = maxProgress;
                    }


                    do
                    {
                        n = resStream.Read(buffer, 0, 1000);

                        ms.Write(buffer, 0, n);

                        //Progress bar
                        if (noSizeCounter)
                        {
                            // Without a known size, the counter cycles 0 to 100 in steps of 5 per
                            // chunk, like an indeterminate bar, while downloaded keeps the true
                            // byte total.
                            if (work >= 100)
                            {
                                work = 0;
                                state.downloaded = state.downloaded + n;
                            }
                            else
                            {
                                work = work + 5;
                                state.downloaded = state.downloaded + n;
                            }
                        }
                        else
                        {
                            // With a known size, a chunk is added only while the total stays
                            // within maxProgress. Example: maxProgress 2500 and three 1000-byte
                            // chunks give 1000, 2000, then 2000 again, since 3000 would exceed
                            // 2500.
                            if ((work + n) <= maxProgress)
                            {
                                work = work + n;
                            }
                            state.downloaded = work;
                        }
                    } while (n != 0);





                    resStream.Close();
                }
                catch (Exception ex)
                {
                    throw ex;
                }
                finally
                {
                    resStream = null;
                    if (httpRequest != null)
                    {
                        // Abort runs whether the read succeeded or threw, releasing the request.
                        httpRequest.Abort();
                        httpRequest = null;
                    }
                }
            }
            return ms;
        }
        /// <summary>
        /// uri may hold several URLs separated by commas. Each is tried in order, and the first one
        /// that downloads and parses as XML is used. A failure on one URL is swallowed and the next
        /// is tried; null comes back when none succeeds. The result is the document's top-level
        /// nodes. Callers read index 1, so they expect an XML declaration before the root element.
        /// </summary>
        private XmlNodeList FetchUpdate(string uri)
        {           
            try
            {
                string[] sp_url = uri.Split(',');

                for (int i = 0; i < sp_url.Length; i++)
                {
                    try
                    {
                        WebHeaderCollection head = InternGeneral.GetHeader(sp_url[i]);


                        // The content-length header seeds the expected size. Convert.ToInt32 of a
                        // missing, null header gives 0, which makes DownloadUpdateXML use the
                        // response length instead.
                        MemoryStream stm = DownloadUpdateXML(sp_url[i], Convert.ToInt32(head["content-length"]));
                        try
                        {
                            stm.Flush();
                            // The download leaves the position at the end, so the stream is
                            // rewound before parsing.
                            stm.Seek(0, SeekOrigin.Begin);
                            XmlDocument xmlUpdate = new XmlDocument();
                            // With no resolver, external DTDs and entities referenced by the
                            // downloaded XML are not fetched.
                            xmlUpdate.XmlResolver = null;
                            xmlUpdate.Load(stm);

                            stm.Close();
                            stm.Dispose();

                            return xmlUpdate.ChildNodes;
                        }
                        finally { if (stm != null) ((IDisposable)stm).Dispose(); }
                    }
                    catch (Exception) {
                    }

                }
            }
            catch (Exception ex) {
                throw ex;
            }
            return null;
        }
        /// <summary>
        /// Runs a two-stage update check. The first manifest maps versions to update documents.
        /// update entries must equal the full assembly version, gen_update entries match a major.x
        /// pattern, and is_bleeding picks private or public entries; an exact match wins over the
        /// pattern. The chosen document lists files and a change log. Outdated or missing files
        /// start the updater; otherwise the change log is reported. Any exception is reported and
        /// becomes an empty ChangeLog.
        /// </summary>
        private void CheckUpdate(bool is_bleeding = false)
        {
            try
            {
                Version assemblyVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version;
                // Update files are resolved relative to the executable's folder.
                string startUpPath = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath);

                //FETCH UPDATES FILE

                XmlNodeList xmlNodes;
                try
                {
                    xmlNodes = FetchUpdate(ApplicationLevel.app_update_url);
                    // Reporting 0 with a ChangeLog state passes the empty log on instead of taking
                    // the fatal database path.
                    if (xmlNodes == null) { _bkUpdateWorker.ReportProgress(0, new ChangeLog()); return; }
                }
                catch (Exception ex) { throw ex; }

                string uri_pub = "", uri_priv = "", uri_verp = "", uri_verpr = "";

                // When several entries of one kind match, the last one in document order is kept.
                foreach (XmlNode node in xmlNodes[1])//this child nodes of xmlUpdate node
                {
                    if (node.Name.ToLower() == "gen_update")
                    {
                        if (node.Attributes["access"].InnerText.ToLower() == "private")
                        {
                            if (is_bleeding)
                            {
                                string[] ver_split = node.Attributes["ver"].InnerText.Split('.');
                                if (node.Attributes["ver"].InnerText.ToLower().Contains("x"))
                                {
                                    if (ver_split[0] == assemblyVersion.Major.ToString() && ver_split[1] == "x")
                                    {
                                        uri_verpr = node.InnerText.Trim();
                                    }
                                }
                            }
                        }
                        else if (node.Attributes["access"].InnerText.ToLower() == "public")
                        {
                            if (!is_bleeding)
                            {
                                string[] ver_split = node.Attributes["ver"].InnerText.Split('.');
                                if (node.Attributes["ver"].InnerText.ToLower().Contains("x"))
                                {
                                    if (ver_split[0] == assemblyVersion.Major.ToString() && ver_split[1] == "x")
                                    {
                                        uri_verp = node.InnerText.Trim();
                                    }
                                }
                            }
                        }
                    }

                    if (node.Name.ToLower() == "update")
                    {
                        if (node.Attributes["access"].InnerText.ToLower() == "private")
                        {
                            // Here ver must equal the complete four-part version string, such as
                            // 2.3.1.0.
                            if (is_bleeding && node.Attributes["ver"].InnerText == assemblyVersion.ToString())
                            {
                                uri_priv = node.InnerText.Trim();
                            }
                        }
                        else if (node.Attributes["access"].InnerText.ToLower() == "public")
                        {
                            if (!is_bleeding && node.Attributes["ver"].InnerText == assemblyVersion.ToString())
                            {
                                uri_pub = node.InnerText.Trim();
                            }
                        }
                    }

                }


                string url_fetch = "";
                // When nothing matched, the method returns without reporting. The worker then
                // completes normally and raises OnClosing, and CheckingCompleted is not raised on
                // this path.
                if (is_bleeding)
                {
                    if (uri_priv != "")
                    {
                        url_fetch = uri_priv;
                    }
                    else if (uri_verpr != "")
                    {
                        url_fetch = uri_verpr;
                    }
                    else
                    {
                        return;
                    }
                }
                else
                {
                    if (uri_pub != "")
                    {
                        url_fetch = uri_pub;
                    }
                    else if (uri_verp != "")
                    {
                        url_fetch = uri_verp;
                    }
                    else
                    {
                        return;
                    }
                }



                ChangeLog lg = new ChangeLog();
                try
                {
                    xmlNodes = FetchUpdate(url_fetch);
                    if (xmlNodes == null) { _bkUpdateWorker.ReportProgress(0, new ChangeLog()); return; }
                }
                catch (Exception ex) { throw ex; }

                string appargs = "";
                foreach (XmlNode node in xmlNodes[1])//this child nodes of xmlUpdate node
                {
                    switch (node.Name.ToLower())
                    {
                        // appversion entries are recognised but have no effect.
                        case "appversion":
                            break;
                        case "files":
                            {
                                foreach (XmlNode fls in node.ChildNodes)
                                {
                                    try
                                    {
                                        // Each file entry gives a name, the required version, and
                                        // text that is passed to the updater unchanged.
                                        string fidn = fls.Attributes["name"].InnerText.Trim();
                                        string filever = fls.Attributes["ver"].InnerText.Trim();
                                        string fishal = fls.InnerText.Trim();
                                        string fipath = startUpPath + "\\" + fidn;

                                        // Names that resolve outside the executable's folder, for
                                        // example through .. segments, are skipped.
                                        if (!IsInsideFolder(startUpPath, fipath))
                                        {
                                            continue;
                                        }

                                        if (System.IO.File.Exists(fipath))
                                        {
                                            // A file with missing or unparsable version info
                                            // throws here and is skipped by the catch below.
                                            FileVersionInfo vi = FileVersionInfo.GetVersionInfo(fipath);
                                            Version avD = new Version(vi.FileVersion);
                                            if (avD.CompareTo(new Version(filever)) < 0)
                                            {
                                                // Each outdated or missing file appends name:text
                                                // and a space; for example, name Core.dll with text
                                                // abc appends "Core.dll:abc ".
                                                appargs = appargs + fidn + ":" + fishal + " ";
                                            }
                                        }
                                        else
                                        {
                                            appargs = appargs + fidn + ":" + fishal + " ";
                                        }
                                    }
                                    catch (Exception)
                                    {
                                    }
                                }
                            } break;
                        case "changelog":
                            {
                                // At most 50 entries are kept. The inner break leaves only the
                                // detail loop, so the check at the top of each date iteration is
                                // what stops the outer loop.
                                foreach (XmlNode dates in node["dates"].ChildNodes)
                                {
                                    try
                                    {
                                        if (lg.Count >= 50)
                                        {
                                            break;
                                        }
                                        DateTime dt = Convert.ToDateTime(dates.Attributes["val"].InnerText.ToString().Trim());
                                        foreach (XmlNode detail in dates.ChildNodes)
                                        {
                                            try
                                            {
                                                if (lg.Count >= 50)
                                                {
                                                    break;
                                                }
                                                Log.EnumLogType lT;
                                                // The type attribute is matched case-insensitively
                                                // against the Log.EnumLogType names; an unknown type
                                                // falls back to BugFixed rather than failing.
                                                if (Array.Exists(Enum.GetNames(typeof(Log.EnumLogType)), n => n.Equals(detail.Attributes["type"].InnerText.Trim(), StringComparison.OrdinalIgnoreCase)))
                                                {
                                                    lT = (Log.EnumLogType)Enum.Parse(typeof(Log.EnumLogType), detail.Attributes["type"].InnerText.Trim(), true);
                                                }
                                                else
                                                {
                                                    lT = Log.EnumLogType.BugFixed;
                                                }
                                                lg.Add(new Log(dt, lT, detail.InnerText.Trim()));
                                            }
                                            catch (Exception ex)
                                            {
                                                // A failed entry is reported and rethrown, which
                                                // abandons the whole check; the outer catch then
                                                // delivers an empty ChangeLog.
                                                ErrorReporting.Report("DialogSplashVM->CheckUpdate->changelog", 0, "", ex);
                                                throw ex;
                                            }
                                        }
                                    }
                                    catch (Exception ex) { throw ex; }
                                }
                                break;
                            }
                    }
                }
                xmlNodes = null;
                // After trimming the trailing space, a non-empty value means at least one file
                // needs updating.
                appargs = appargs.Trim();
                if (appargs.Trim() != "")
                {
                    // The updater is also given the main assembly's name, after the file pairs.
                    appargs = appargs + " mainexe:" + System.Reflection.Assembly.GetExecutingAssembly().GetName().Name + " ";
                    // RaltalioUpdater.exe is started from the executable's folder with the
                    // space-separated pairs as its arguments, and the application then exits.
                    Process tp = new Process
                    {
                        StartInfo =
                        {
                            FileName = startUpPath + "\\RaltalioUpdater.exe",
                            Arguments = appargs.Trim()
                        }
                    };
                    tp.Start();
                    // This runs on the worker thread, so the shutdown goes through the UI thread.
                    Application.Current.Dispatcher.Invoke(new Action(() => Application.Current.Shutdown()));
                }
                else
                {
                    // No file needs updating, so the parsed change log goes to CheckingCompleted
                    // through ProgressChanged.
                    _bkUpdateWorker.ReportProgress(100, lg);
                }
            }
            catch (Exception ex)
            {
                // Any failure still reports an empty ChangeLog so listeners are notified; the
                // exception then goes to the error reporter.
                _bkUpdateWorker.ReportProgress(100, new ChangeLog());
                ErrorReporting.Report("DialogSplashVM->CheckUpdate", 0, "", ex);                
            }
        }
        #endregion /Actions

        
    }
}
