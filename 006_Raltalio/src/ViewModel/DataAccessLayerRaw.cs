/*
 * Keeps a local SQLite copy of one account's follow relationships, and of the profiles of the
 * users involved, in step with a snapshot the caller passes in. SyncFF hands a list of SnappedId
 * entries to a BackgroundWorker. On the worker thread, ProcessSyncFF loads the list into a temp
 * table and compares that table with master_users_ff and master_twitters to find new, vanished and
 * changed pairs. It applies each set in its own transaction. UpdateMasterTwitters uses the same
 * temp-table comparison to write full profile data, ResetCheckedState clears per-account flags,
 * and PurgeLostTwitters deletes profiles that no follow row points to. Static builders return
 * parameterised commands whose values the callers fill in row by row before each ExecuteNonQuery.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel;
using System.Data.SQLite;
using Raltalio.DAL;
using Raltalio.Model.Common;
using Raltalio.Model.RaltalioServiceRef;
using Raltalio.ErrorReporter;
using Vars = Raltalio.Common.Vars;

namespace Raltalio.ViewModel
{
    /// <summary>
    /// Only SyncFF, its worker and the two events use instance state; every other member is static
    /// and either opens its own connection or works on one passed in. Each public operation opens a
    /// fresh connection from DBOperations.GetConnectionString, so a temp table created during one
    /// call is gone once that call's connection closes, and the fixed temp-table names never clash
    /// between calls.
    /// </summary>
    public class DataAccessLayerRaw : IDisposable
    {
        public DataAccessLayerRaw()
        {
        }

        #region event
        /// <summary>
        /// Signature used by SyncFFProgress: the worker's progress percentage, plus the worker's
        /// user state passed through as an int.
        /// </summary>
        public delegate void SyncFFProgressHandler(int progress, int left_id);
        /// <summary>
        /// Forwarded from the worker's ProgressChanged event by _bkSaveFFWorker_ProgressChanged; a
        /// subscriber gets the percentage and the user state cast to int.
        /// </summary>
        public event SyncFFProgressHandler SyncFFProgress;
        /// <summary>
        /// Raised once per SyncFF run when the worker finishes, whether ProcessSyncFF returned
        /// normally or threw; subscribers always receive EventArgs.Empty, so the worker's error is
        /// not handed on through this event.
        /// </summary>
        public event EventHandler SyncFFCompleted;
        #endregion

        #region dispose
        /// <summary>
        /// Releases nothing: every connection is scoped to the method that opens it, and the worker
        /// disposes itself in _bkSaveFFWorker_RunWorkerCompleted.
        /// </summary>
        public void Dispose()
        {
        }
        #endregion

        #region static methods
        /// <summary>
        /// Runs synchronously on the caller's thread. For every master_users_ff row whose
        /// tid_auth_user equals auth_user_id it sets is_checked, is_exclude_follow and
        /// is_exclude_unfollow back to 0. Rows of other accounts are untouched, and an id with no
        /// rows updates nothing without any error.
        /// </summary>
        public static void ResetCheckedState(long auth_user_id)
        {
            try
            {
                string conn_string = DBOperations.GetConnectionString(Vars.DBType.SQLite);

                using (SQLiteConnection sqlConn = new SQLiteConnection(conn_string))
                {
                    sqlConn.Open();

                    // The builder binds auth_user_id when it creates the command, so nothing has
                    // to be set before ExecuteNonQuery.
                    using (SQLiteCommand sqlQuery = CommandMasterUsersFFClearChecksUpdate(sqlConn, auth_user_id))
                    {
                        sqlQuery.ExecuteNonQuery();
                    }

                    sqlConn.Close();
                }
            }
            catch (Exception ex)
            {
                // The failure is reported under this method's name and then thrown again, so the
                // caller still sees it; the using block has already disposed the connection by the
                // time this catch runs.
                ErrorReporting.Report("DataAccessLayerRaw->ResetCheckedState", 0, "", ex);
                throw ex;
            }
        }

        /// <summary>
        /// Deletes master_twitters rows whose tid is not referenced as tid_user by any
        /// master_users_ff row of any account, while keeping the rows of the accounts listed in
        /// master_users. For example, with follow rows for users 7 and 8 and one account 5,
        /// profiles 5, 7 and 8 stay and every other profile is removed.
        /// </summary>
        public static void PurgeLostTwitters()
        {
            try
            {
                string conn_string = DBOperations.GetConnectionString(Vars.DBType.SQLite);

                using (SQLiteConnection sqlConn = new SQLiteConnection(conn_string))
                {
                    sqlConn.Open();

                    // Holds every tid_auth_user found in master_users; each one becomes an extra
                    // tid<> condition in the DELETE so that account profiles survive even if no
                    // follow row mentions them.
                    List<long> excluded_ids = new List<long>();
                    SQLiteDataReader drd;
                    using (SQLiteCommand sqlQuery = CommandMasterUserGetIds(sqlConn))
                    {
                        drd = sqlQuery.ExecuteReader();
                        while (drd.Read())
                        {
                            excluded_ids.Add(Convert.ToInt64(drd[0]));
                        }
                    }
                    // The reader is read to the end and closed before the DELETE runs on the same
                    // connection.
                    drd.Close();
                    drd.Dispose();

                    // With excluded_ids [5, 9], the text becomes "... NOT IN (SELECT DISTINCT
                    // tid_user FROM master_users_ff) AND tid<>@excluded_id0 AND
                    // tid<>@excluded_id1", with 5 and 9 bound to those parameters. With an empty
                    // list, only the NOT IN condition is left.
                    using (SQLiteCommand sqlQuery = CommandMasterTwitersPurgeLostTwitters(sqlConn, excluded_ids))
                    {
                        sqlQuery.ExecuteNonQuery();
                    }

                    drd.Close();
                    drd.Dispose();

                    sqlConn.Close();
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DataAccessLayerRaw->PurgeLostTwitters", 0, "", ex);
                throw ex;
            }
        }
        #endregion

        #region masters
        #region public
        /// <summary>
        /// Starts the sync and returns at once; the work runs on a thread-pool thread, and
        /// completion is signalled by SyncFFCompleted. The ids list is handed to that thread by
        /// reference, so the caller must leave it unchanged until SyncFFCompleted fires.
        /// </summary>
        public void SyncFF(long auth_user_id, List<SnappedId> ids)
        {
            // A new worker is created for every call and kept in the shared field until
            // _bkSaveFFWorker_RunWorkerCompleted disposes it and clears the field.
            _bkSaveFFWorker = new BackgroundWorker();

            // BackgroundWorker.ReportProgress throws InvalidOperationException unless this is
            // true, so progress reporting depends on this setting.
            _bkSaveFFWorker.WorkerReportsProgress = true;
            _bkSaveFFWorker.WorkerSupportsCancellation = true;

            _bkSaveFFWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(_bkSaveFFWorker_RunWorkerCompleted);
            _bkSaveFFWorker.ProgressChanged += new ProgressChangedEventHandler(_bkSaveFFWorker_ProgressChanged);
            _bkSaveFFWorker.DoWork += new DoWorkEventHandler(_bkSaveFFWorker_DoWork);

            // RunWorkerAsync takes a single object, so both arguments travel in an array;
            // _bkSaveFFWorker_DoWork reads them back by index, and the index order here must match
            // the casts there.
            object[] args = new object[2];
            args[0] = auth_user_id;
            args[1] = ids;
            _bkSaveFFWorker.RunWorkerAsync(args);
        }
        #endregion

        #region worker and events
        private BackgroundWorker _bkSaveFFWorker;

        /// <summary>
        /// Runs on the worker thread. Any exception that ProcessSyncFF rethrows is captured by
        /// BackgroundWorker into the completed event's Error and does not reach the caller of
        /// SyncFF.
        /// </summary>
        private void _bkSaveFFWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            // The casts assume the exact layout built in SyncFF: a long at index 0 and a
            // List<SnappedId> at index 1; any other layout throws here.
            object[] args = e.Argument as object[];
            ProcessSyncFF((long)args[0], (List<SnappedId>)args[1]);
        }
        /// <summary>
        /// Runs on the thread that BackgroundWorker marshals progress to, which is the UI thread
        /// when SyncFF was called from one.
        /// </summary>
        private void _bkSaveFFWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            if (SyncFFProgress != null)
            {
                // UserState is unboxed to int, so whatever reports progress must pass a boxed int;
                // null or any other type throws InvalidCastException here.
                SyncFFProgress(e.ProgressPercentage, (int)e.UserState);
            }
        }
        /// <summary>
        /// Fires after DoWork ends, whether it finished normally or threw. It notifies subscribers
        /// first and then drops the worker, so a later SyncFF call always builds a fresh one.
        /// </summary>
        private void _bkSaveFFWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (SyncFFCompleted != null)
            {
                SyncFFCompleted(this, EventArgs.Empty);
            }
            _bkSaveFFWorker.Dispose();
            _bkSaveFFWorker = null;
        }
        #endregion

        #region private
        /// <summary>
        /// Applies one snapshot to master_users_ff for auth_user_id, in a fixed order on one
        /// connection. For example, stored pairs 1, 2 and 3 against a snapshot of 2, 3 and 4 delete
        /// pair 1 and insert pair 4. If pair 2 had is_user_following 1 in the table but false in
        /// the snapshot, it is then marked by the is_wum update. The flag-change steps run before
        /// the final insert, so they compare only rows that existed before this sync.
        /// </summary>
        private void ProcessSyncFF(long auth_user_id, List<SnappedId> ids)
        {
            // Declared outside the try so that the catch block can dispose a connection that was
            // opened before the failure.
            SQLiteConnection sqlConn = null;
            try
            {
                string conn_string = DBOperations.GetConnectionString(Vars.DBType.SQLite);

                sqlConn = new SQLiteConnection(conn_string);

                sqlConn.Open();

                using (SQLiteCommand sqlQuery = sqlConn.CreateCommand())
                {
                    // Removing the master_users_ff row from sqlite_sequence makes SQLite recompute
                    // that table's next AUTOINCREMENT value from the largest key it currently
                    // holds.
                    sqlQuery.CommandText = "delete from sqlite_sequence where name = 'master_users_ff';"; sqlQuery.ExecuteNonQuery();
                }

                // A TEMP table is visible only on the connection that created it, so every later
                // command that reads it must use this same sqlConn.
                string tmptable = "tmpfftable";
                // tid_user is the primary key, so a snapshot that contains the same id twice makes
                // FillTemopraryTable fail. That failure is reported and rethrown, and the whole
                // sync stops before any master table changes.
                using (SQLiteCommand command_temptable = new SQLiteCommand("CREATE TEMP TABLE [" + tmptable + "] ( [tid_user] bigint DEFAULT '0' UNIQUE NOT NULL PRIMARY KEY, [is_user_following] BIT  NOT NULL, [is_auth_user_following] BIT  NOT NULL );", sqlConn)) { command_temptable.ExecuteNonQuery(); }
                // Must run after the CREATE above and before every query below, since they all
                // read tmpfftable.
                FillTemopraryTable(sqlConn, ids, tmptable);

                SQLiteDataReader drd;
                List<long> suspended_ids = new List<long>();

                suspended_ids.Clear();

                // Selects snapshot ids that have no master_twitters row yet, so that each user has
                // a profile row before the follow steps below run.
                using (SQLiteCommand command_temptable = CommandMasterTwitersGetNewUsers(sqlConn, tmptable))
                {
                    drd = command_temptable.ExecuteReader();
                    List<long> new_ids = new List<long>();
                    while (drd.Read())
                    {
                        new_ids.Add(Convert.ToInt64(drd[0]));
                    }

                    // Adds placeholder profile rows that hold only the id and last_updated;
                    // failures inside are reported and not rethrown, so the sync continues.
                    InsertNewTwitters(sqlConn, conn_string, auth_user_id, new_ids);

                    new_ids.Clear();
                    new_ids = null;
                    drd.Close();
                    drd.Dispose();
                    drd = null;
                }

                // Selects the pairs stored for this account whose tid_user is missing from the
                // snapshot. An empty snapshot therefore selects, and later deletes, every pair of
                // the account.
                using (SQLiteCommand command_temptable = Command_TMPGetSuspended(sqlConn, tmptable))
                {
                    // The query builders create @tid_auth_user without a value, so it has to be
                    // set before the reader opens.
                    command_temptable.Parameters["@tid_auth_user"].Value = auth_user_id;
                    drd = command_temptable.ExecuteReader();
                    while (drd.Read())
                    {
                        suspended_ids.Add(Convert.ToInt64(drd[0]));
                    }

                    // Deletes the vanished pairs in one transaction. If that fails, the error is
                    // reported and the remaining steps still run against the unchanged rows.
                    DeleteSuspendedUsers(sqlConn, conn_string, auth_user_id, suspended_ids);

                    suspended_ids.Clear();
                    drd.Close();
                    drd.Dispose();
                    drd = null;
                }

                // Selects pairs stored with is_user_following 1 whose snapshot entry has
                // is_user_following 0.
                using (SQLiteCommand command_temptable = Command_TMPGetWUM(sqlConn, tmptable))
                {
                    command_temptable.Parameters["@tid_auth_user"].Value = auth_user_id;
                    drd = command_temptable.ExecuteReader();
                    while (drd.Read())
                    {
                        suspended_ids.Add(Convert.ToInt64(drd[0]));
                    }

                    // Passing true sets is_wum to 1 on each of these pairs, while MarkWUMUsers
                    // also clears is_user_following and stamps user_unfollowing_date.
                    MarkWUMUsers(sqlConn, conn_string, auth_user_id, true, suspended_ids);

                    suspended_ids.Clear();
                    drd.Close();
                    drd.Dispose();
                    drd = null;
                }

                // Selects pairs stored with is_auth_user_following 1 whose snapshot entry has
                // is_auth_user_following 0; MarkIUWUsers clears that flag and stamps
                // auth_user_unfollowing_date.
                using (SQLiteCommand command_temptable = Command_TMPGetIUW(sqlConn, tmptable))
                {
                    command_temptable.Parameters["@tid_auth_user"].Value = auth_user_id;
                    drd = command_temptable.ExecuteReader();
                    while (drd.Read())
                    {
                        suspended_ids.Add(Convert.ToInt64(drd[0]));
                    }

                    MarkIUWUsers(sqlConn, conn_string, auth_user_id, suspended_ids);

                    suspended_ids.Clear();
                    drd.Close();
                    drd.Dispose();
                    drd = null;
                }

                // Selects pairs stored with is_user_following 0 whose snapshot entry has 1;
                // MarkWFMUsers sets the flag and stamps user_following_date. is_wum is left as it
                // is.
                using (SQLiteCommand command_temptable = Command_TMPGetWFM(sqlConn, tmptable))
                {
                    command_temptable.Parameters["@tid_auth_user"].Value = auth_user_id;
                    drd = command_temptable.ExecuteReader();
                    while (drd.Read())
                    {
                        suspended_ids.Add(Convert.ToInt64(drd[0]));
                    }

                    MarkWFMUsers(sqlConn, conn_string, auth_user_id, suspended_ids);

                    suspended_ids.Clear();
                    drd.Close();
                    drd.Dispose();
                    drd = null;
                }

                // Selects pairs stored with is_auth_user_following 0 whose snapshot entry has 1;
                // MarkIFWUsers sets the flag and stamps auth_user_following_date.
                using (SQLiteCommand command_temptable = Command_TMPGetIFW(sqlConn, tmptable))
                {
                    command_temptable.Parameters["@tid_auth_user"].Value = auth_user_id;
                    drd = command_temptable.ExecuteReader();
                    while (drd.Read())
                    {
                        suspended_ids.Add(Convert.ToInt64(drd[0]));
                    }

                    MarkIFWUsers(sqlConn, conn_string, auth_user_id, suspended_ids);

                    suspended_ids.Clear();
                    drd.Close();
                    drd.Dispose();
                    drd = null;
                }

                // Selects snapshot rows that have no master_users_ff row for this account, reading
                // all three temp columns so that the new pairs keep both follow flags.
                using (SQLiteCommand command_temptable = CommandMasterFFGetNewUsers(sqlConn, tmptable))
                {
                    command_temptable.Parameters["@tid_auth_user"].Value = auth_user_id;
                    drd = command_temptable.ExecuteReader();
                    List<SnappedId> new_ids = new List<SnappedId>();
                    while (drd.Read())
                    {
                        // Columns 0, 1 and 2 follow the temp table's declared order: tid_user,
                        // is_user_following, is_auth_user_following. Convert.ToBoolean turns the
                        // stored 1 or 0 into true or false.
                        new_ids.Add(new SnappedId(Convert.ToInt64(drd[0]), Convert.ToBoolean(drd[1]), Convert.ToBoolean(drd[2])));
                    }

                    // Inserts the new pairs with both follow flags from the snapshot and every
                    // other flag at 0.
                    InsertNewUsersFF(sqlConn, conn_string, auth_user_id, new_ids);

                    new_ids.Clear();
                    new_ids = null;
                    drd.Close();
                    drd.Dispose();
                    drd = null;
                }
                suspended_ids = null;

                // Closing the connection also drops tmpfftable, since TEMP tables live only as
                // long as their connection.
                sqlConn.Close();
                sqlConn.Dispose();
                sqlConn = null;
            }
            catch (Exception ex)
            {
                // Disposing here also drops the temp table; the exception is then reported and
                // rethrown, which ends up in the worker's completed event.
                if (sqlConn != null) sqlConn.Dispose();
                ErrorReporting.Report("DataAccessLayerRaw->ProcessSyncFF", 0, "", ex);
                throw ex;
            }
        }

        /// <summary>
        /// Synchronously writes full profile data for the given users. It loads their ids into a
        /// temp table, rewrites the master_twitters rows that already exist, and then adds
        /// placeholder rows for the rest. The update runs first, so a user seen here for the first
        /// time gets only an id and last_updated in this call; the full profile is written by a
        /// later call that finds the row already present.
        /// </summary>
        public static void UpdateMasterTwitters(long auth_user_id, List<TwitterUser> ids)
        {
            try
            {
                string conn_string = DBOperations.GetConnectionString(Vars.DBType.SQLite);

                using (SQLiteConnection sqlConn = new SQLiteConnection(conn_string))
                {
                    sqlConn.Open();

                    string tmptable = "tmptwitterstable";
                    // tid_user is the primary key here too, so two TwitterUser objects with the
                    // same ID make FillTemopraryTable throw, and the whole call is reported and
                    // rethrown before master_twitters changes.
                    using (SQLiteCommand command_temptable = new SQLiteCommand("CREATE TEMP TABLE [" + tmptable + "] ( [tid_user] bigint DEFAULT '0' UNIQUE NOT NULL PRIMARY KEY);", sqlConn)) { command_temptable.ExecuteNonQuery(); }
                    FillTemopraryTable(sqlConn, ids, tmptable);

                    SQLiteDataReader drd;

                    // Selects the ids that already have a master_twitters row; each one is mapped
                    // back to its TwitterUser object so the full profile can be written.
                    using (SQLiteCommand command_temptable = CommandMasterTwitersGetExistingUsers(sqlConn, tmptable))
                    {
                        drd = command_temptable.ExecuteReader();
                        List<TwitterUser> new_ids = new List<TwitterUser>();
                        while (drd.Read())
                        {
                            // A linear search of ids for every returned row, re-reading drd[0] for
                            // each element compared, so the work grows with the product of the two
                            // counts. The null check covers a row that matches no object.
                            TwitterUser tw_user = ids.Where(t => t.ID == Convert.ToInt64(drd[0])).FirstOrDefault();
                            if (tw_user != null)
                            {
                                new_ids.Add(tw_user);
                            }
                        }

                        // UpdateExistingTwitters reports and swallows its own failures, so this
                        // call returns normally even when no row was updated.
                        UpdateExistingTwitters(sqlConn, conn_string, auth_user_id, new_ids);
                        new_ids.Clear();
                        new_ids = null;

                        drd.Close();
                        drd.Dispose();
                        drd = null;
                    }

                    // Runs after the update, so it picks up only ids that still have no
                    // master_twitters row.
                    using (SQLiteCommand command_temptable = CommandMasterTwitersGetNewUsers(sqlConn, tmptable))
                    {
                        drd = command_temptable.ExecuteReader();
                        List<long> new_ids = new List<long>();
                        while (drd.Read())
                        {
                            new_ids.Add(Convert.ToInt64(drd[0]));
                        }

                        InsertNewTwitters(sqlConn, conn_string, auth_user_id, new_ids);

                        new_ids.Clear();
                        new_ids = null;
                        drd.Close();
                        drd.Dispose();
                        drd = null;
                    }

                    sqlConn.Close();
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DataAccessLayerRaw->UpdateMasterTwitters", 0, "", ex);
                throw ex;
            }
        }
        #endregion

        #region commands
        /// <summary>
        /// Builds a positional INSERT with no column list: its 29 values must match the count and
        /// order of the master_twitters columns exactly. Parameters are typed but empty, and
        /// callers must set every one of them before each execution.
        /// </summary>
        private static SQLiteCommand CommandMasterTwittersInsert(SQLiteConnection sqlConn)
        {
            string query = null;

            query = "INSERT INTO master_twitters VALUES (";
            query += "@tid, ";
            query += "@screen_name, ";
            query += "@name, ";
            query += "@description, ";
            query += "@created_at, ";
            query += "@following_count, ";
            query += "@followers_count, ";
            query += "@status_count, ";
            query += "@fav_count, ";
            query += "@listed_count, ";
            query += "@location, ";
            query += "@url, ";
            query += "@profile_image_url, ";
            query += "@is_protected, ";
            query += "@is_verified, ";
            query += "@tzone, ";
            query += "@status_id, ";
            query += "@status_text, ";
            query += "@status_created_at, ";
            query += "@status_source_name, ";
            query += "@status_source_url, ";
            query += "@status_is_truncated, ";
            query += "@status_is_favourited, ";
            query += "@status_in_reply_to_status_id, ";
            query += "@status_in_reply_to_user_id, ";
            query += "@status_in_reply_to_screen_name, ";
            query += "@status_retweet_count, ";
            query += "@status_is_retweeted, ";
            query += "@last_updated)";

            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            sqlQuery.Parameters.Add(new SQLiteParameter("@tid", System.Data.DbType.Int64));
            sqlQuery.Parameters.Add(new SQLiteParameter("@screen_name", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@name", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@description", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@created_at", System.Data.DbType.DateTime));
            sqlQuery.Parameters.Add(new SQLiteParameter("@following_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@followers_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@fav_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@listed_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@location", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@url", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@profile_image_url", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_protected", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_verified", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tzone", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_id", System.Data.DbType.UInt64));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_text", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_created_at", System.Data.DbType.DateTime));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_source_name", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_source_url", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_is_truncated", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_is_favourited", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_in_reply_to_status_id", System.Data.DbType.UInt64));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_in_reply_to_user_id", System.Data.DbType.Int64));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_in_reply_to_screen_name", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_retweet_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_is_retweeted", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@last_updated", System.Data.DbType.DateTime));

            return sqlQuery;
        }

        private static SQLiteCommand CommandMasterTwittersUpdate(SQLiteConnection sqlConn)
        {
            string query = null;

            query = "UPDATE master_twitters SET ";
            // tid is assigned the same @tid value that the WHERE clause matches, so the key itself
            // never changes.
            query += "tid=@tid, ";
            query += "screen_name=@screen_name, ";
            query += "name=@name, ";
            query += "description=@description, ";
            query += "created_at=@created_at, ";
            query += "following_count=@following_count, ";
            query += "followers_count=@followers_count, ";
            query += "status_count=@status_count, ";
            query += "fav_count=@fav_count, ";
            query += "listed_count=@listed_count, ";
            query += "location=@location, ";
            query += "url=@url, ";
            query += "profile_image_url=@profile_image_url, ";
            query += "is_protected=@is_protected, ";
            query += "is_verified=@is_verified, ";
            query += "tzone=@tzone, ";
            query += "status_id=@status_id, ";
            query += "status_text=@status_text, ";
            query += "status_created_at=@status_created_at, ";
            query += "status_source_name=@status_source_name, ";
            query += "status_source_url=@status_source_url, ";
            query += "status_is_truncated=@status_is_truncated, ";
            query += "status_is_favourited=@status_is_favourited, ";
            query += "status_in_reply_to_status_id=@status_in_reply_to_status_id, ";
            query += "status_in_reply_to_user_id=@status_in_reply_to_user_id, ";
            query += "status_in_reply_to_screen_name=@status_in_reply_to_screen_name, ";
            query += "status_retweet_count=@status_retweet_count, ";
            query += "status_is_retweeted=@status_is_retweeted, ";
            query += "last_updated=@last_updated ";
            query += "WHERE tid=@tid";

            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            sqlQuery.Parameters.Add(new SQLiteParameter("@tid", System.Data.DbType.Int64));
            sqlQuery.Parameters.Add(new SQLiteParameter("@screen_name", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@name", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@description", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@created_at", System.Data.DbType.DateTime));
            sqlQuery.Parameters.Add(new SQLiteParameter("@following_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@followers_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@fav_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@listed_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@location", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@url", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@profile_image_url", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_protected", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_verified", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tzone", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_id", System.Data.DbType.UInt64));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_text", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_created_at", System.Data.DbType.DateTime));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_source_name", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_source_url", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_is_truncated", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_is_favourited", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_in_reply_to_status_id", System.Data.DbType.UInt64));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_in_reply_to_user_id", System.Data.DbType.Int64));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_in_reply_to_screen_name", System.Data.DbType.String));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_retweet_count", System.Data.DbType.Int32));
            sqlQuery.Parameters.Add(new SQLiteParameter("@status_is_retweeted", System.Data.DbType.Boolean));
            sqlQuery.Parameters.Add(new SQLiteParameter("@last_updated", System.Data.DbType.DateTime));

            return sqlQuery;
        }

        /// <summary>
        /// Inserts one follow pair with an explicit column list; columns left out of that list take
        /// their defaults.
        /// </summary>
        private static SQLiteCommand CommandMasterUsersFFInsert(SQLiteConnection sqlConn)
        {
            string query = null;

            query = "INSERT INTO master_users_ff ";
            query += "(tid_auth_user, tid_user, is_user_following, user_following_date, user_unfollowing_date, is_auth_user_following, auth_user_following_date, auth_user_unfollowing_date, is_wum, is_block_follow, is_block_unfollow, is_protected_pending, is_checked, is_exclude_follow, is_exclude_unfollow)";
            query += "VALUES (";
            query += "@tid_auth_user, ";
            query += "@tid_user, ";
            query += "@is_user_following, ";
            query += "@user_following_date, ";
            query += "@user_unfollowing_date, ";
            query += "@is_auth_user_following, ";
            query += "@auth_user_following_date, ";
            query += "@auth_user_unfollowing_date, ";
            query += "@is_wum, ";
            query += "@is_block_follow, ";
            query += "@is_block_unfollow, ";
            query += "@is_protected_pending, ";
            query += "@is_checked, ";
            query += "@is_exclude_follow, ";
            query += "@is_exclude_unfollow)";

            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            // These parameters carry no DbType, so the type stored for each one comes from the
            // value the caller assigns.
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_user_following"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@user_following_date"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@user_unfollowing_date"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_auth_user_following"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@auth_user_following_date"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@auth_user_unfollowing_date"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_wum"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_block_follow"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_block_unfollow"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_protected_pending"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_checked"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_exclude_follow"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_exclude_unfollow"));

            return sqlQuery;
        }

        /// <summary>
        /// Sets both follow flags for one pair identified by account and user id; all four
        /// parameters need values before it is executed.
        /// </summary>
        private static SQLiteCommand CommandMasterUsersFFUpdate(SQLiteConnection sqlConn)
        {
            string query = null;

            query = "UPDATE master_users_ff SET ";
            query += "is_user_following=@is_user_following, ";
            query += "is_auth_user_following=@is_auth_user_following ";
            query += "WHERE tid_auth_user=@tid_auth_user AND tid_user=@tid_user";

            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_user_following"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_auth_user_following"));

            return sqlQuery;
        }

        /// <summary>
        /// Resets three per-pair flags on every row of one account. The account id is bound when
        /// the command is built, so the command is ready to run as returned.
        /// </summary>
        private static SQLiteCommand CommandMasterUsersFFClearChecksUpdate(SQLiteConnection sqlConn, long auth_tid)
        {
            string query = null;

            query = "UPDATE master_users_ff SET ";
            query += "is_checked=0, ";
            query += "is_exclude_follow=0, ";
            query += "is_exclude_unfollow=0 ";
            query += "WHERE tid_auth_user=@tid_auth_user";

            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            // AddWithValue binds auth_tid directly, unlike the other builders, which add empty
            // parameters for the caller to fill.
            sqlQuery.Parameters.AddWithValue("@tid_auth_user", auth_tid);

            return sqlQuery;
        }

        #endregion

        #region other functions
        /// <summary>
        /// Inserts one temp-table row per SnappedId, reusing a single prepared command. The caller
        /// must have created tmptable with three columns on this same connection first.
        /// </summary>
        private static void FillTemopraryTable(SQLiteConnection sqlConn, List<SnappedId> ids, string tmptable)
        {
            try
            {
                using (SQLiteCommand sqlQuery = Command_TMPInsert(sqlConn, tmptable))
                {
                    // All the inserts share one transaction, so a failure partway through, such as
                    // a duplicate id, rolls back the whole batch when the transaction is disposed
                    // without Commit.
                    using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                    {
                        foreach (SnappedId id in ids)
                        {
                            sqlQuery.Parameters["@tid_user"].Value = id.tid;
                            // Flags are stored as 1 or 0 because the comparison queries test these
                            // temp columns with =0 and =1.
                            sqlQuery.Parameters["@is_user_following"].Value = (id.IsUserFollowing ? 1 : 0);
                            sqlQuery.Parameters["@is_auth_user_following"].Value = (id.IsAuthUserFollowing ? 1 : 0);

                            sqlQuery.ExecuteNonQuery();
                        }
                        transaction.Commit();
                    }
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DataAccessLayerRaw->FillTemopraryTable", 0, "", ex);
                throw ex;
            }
        }

        /// <summary>
        /// Inserts one temp-table row per TwitterUser ID into a single-column temp table, in one
        /// transaction, following the same rollback and rethrow rules as the SnappedId overload.
        /// </summary>
        private static void FillTemopraryTable(SQLiteConnection sqlConn, List<TwitterUser> ids, string tmptable)
        {
            try
            {
                using (SQLiteCommand sqlQuery = Command_TMPTwitterInsert(sqlConn, tmptable))
                {
                    using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                    {
                        foreach (TwitterUser id in ids)
                        {
                            sqlQuery.Parameters["@tid_user"].Value = id.ID;
                            sqlQuery.ExecuteNonQuery();
                        }
                        transaction.Commit();
                    }
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DataAccessLayerRaw->FillTemopraryTable", 0, "", ex);
                throw ex;
            }
        }

        /// <summary>
        /// Deletes the given pairs for one account in one transaction. A null or empty list does
        /// nothing. A failure on any row rolls back every delete in the batch, and it is only
        /// reported, so the caller goes on without knowing.
        /// </summary>
        private static void DeleteSuspendedUsers(SQLiteConnection sqlConn, string conn_string, long tid_auth_user, List<long> suspended_ids)
        {
            if (suspended_ids != null)
            {
                if (suspended_ids.Count > 0)
                {
                    try
                    {
                        using (SQLiteCommand sqlQuery = CommandMasterUsersFFDeleteSuspended(sqlConn))
                        {
                            using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                            {
                                foreach (long tid_user in suspended_ids)
                                {
                                    // Each id is bound as ulong, not long; the same conversion
                                    // appears in all four Mark methods.
                                    ulong tid_user_ul = (ulong)tid_user;
                                    sqlQuery.Parameters["@tid_auth_user"].Value = tid_auth_user;
                                    sqlQuery.Parameters["@tid_user"].Value = tid_user_ul;
                                    sqlQuery.ExecuteNonQuery();
                                }
                                transaction.Commit();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ErrorReporting.Report("DataAccessLayerRaw->DeleteSuspendedUsers", 0, "", ex);
                    }
                }
            }
        }

        /// <summary>
        /// Sets is_wum from the argument, clears is_user_following and stamps user_unfollowing_date
        /// for each listed pair. It follows the same null, empty, all-or-nothing and report-only
        /// rules as DeleteSuspendedUsers.
        /// </summary>
        private static void MarkWUMUsers(SQLiteConnection sqlConn, string conn_string, long tid_auth_user, bool is_wum, List<long> wum_ids)
        {
            if (wum_ids != null)
            {
                if (wum_ids.Count > 0)
                {
                    try
                    {
                        using (SQLiteCommand sqlQuery = CommandMasterUsersFFMarkWUM(sqlConn))
                        {
                            using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                            {
                                foreach (long tid_user in wum_ids)
                                {
                                    ulong tid_user_ul = (ulong)tid_user;
                                    sqlQuery.Parameters["@is_wum"].Value = (is_wum ? 1 : 0);
                                    sqlQuery.Parameters["@is_user_following"].Value = 0;
                                    // DateTime.Now is read separately for each row, so the rows of
                                    // one batch can carry slightly different local timestamps.
                                    sqlQuery.Parameters["@user_unfollowing_date"].Value = DateTime.Now;
                                    sqlQuery.Parameters["@tid_auth_user"].Value = tid_auth_user;
                                    sqlQuery.Parameters["@tid_user"].Value = tid_user_ul;
                                    sqlQuery.ExecuteNonQuery();
                                }
                                transaction.Commit();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ErrorReporting.Report("DataAccessLayerRaw->MarkWUMUsers", 0, "", ex);
                    }
                }
            }
        }

        /// <summary>
        /// Clears is_auth_user_following and stamps auth_user_unfollowing_date for each listed
        /// pair, in one transaction; a failure rolls back the batch and is only reported.
        /// </summary>
        private static void MarkIUWUsers(SQLiteConnection sqlConn, string conn_string, long tid_auth_user, List<long> iuw_ids)
        {
            if (iuw_ids != null)
            {
                if (iuw_ids.Count > 0)
                {
                    try
                    {
                        using (SQLiteCommand sqlQuery = CommandMasterUsersFFMarkIUW(sqlConn))
                        {
                            using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                            {
                                foreach (long tid_user in iuw_ids)
                                {
                                    ulong tid_user_ul = (ulong)tid_user;
                                    sqlQuery.Parameters["@is_auth_user_following"].Value = 0;
                                    sqlQuery.Parameters["@auth_user_unfollowing_date"].Value = DateTime.Now;
                                    sqlQuery.Parameters["@tid_auth_user"].Value = tid_auth_user;
                                    sqlQuery.Parameters["@tid_user"].Value = tid_user_ul;
                                    sqlQuery.ExecuteNonQuery();
                                }
                                transaction.Commit();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ErrorReporting.Report("DataAccessLayerRaw->MarkIUWUsers", 0, "", ex);
                    }
                }
            }
        }

        /// <summary>
        /// Sets is_user_following to 1 and stamps user_following_date for each listed pair, in one
        /// transaction; a failure rolls back the batch and is only reported.
        /// </summary>
        private static void MarkWFMUsers(SQLiteConnection sqlConn, string conn_string, long tid_auth_user, List<long> wfm_ids)
        {
            if (wfm_ids != null)
            {
                if (wfm_ids.Count > 0)
                {
                    try
                    {
                        using (SQLiteCommand sqlQuery = CommandMasterUsersFFMarkWFM(sqlConn))
                        {
                            using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                            {
                                foreach (long tid_user in wfm_ids)
                                {
                                    ulong tid_user_ul = (ulong)tid_user;
                                    sqlQuery.Parameters["@is_user_following"].Value = 1;
                                    sqlQuery.Parameters["@user_following_date"].Value = DateTime.Now;
                                    sqlQuery.Parameters["@tid_auth_user"].Value = tid_auth_user;
                                    sqlQuery.Parameters["@tid_user"].Value = tid_user_ul;
                                    sqlQuery.ExecuteNonQuery();
                                }
                                transaction.Commit();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ErrorReporting.Report("DataAccessLayerRaw->MarkWFMUsers", 0, "", ex);
                    }
                }
            }
        }

        /// <summary>
        /// Sets is_auth_user_following to 1 and stamps auth_user_following_date for each listed
        /// pair, in one transaction; a failure rolls back the batch and is only reported.
        /// </summary>
        private static void MarkIFWUsers(SQLiteConnection sqlConn, string conn_string, long tid_auth_user, List<long> ifw_ids)
        {
            if (ifw_ids != null)
            {
                if (ifw_ids.Count > 0)
                {
                    try
                    {
                        using (SQLiteCommand sqlQuery = CommandMasterUsersFFMarkIFW(sqlConn))
                        {
                            using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                            {
                                foreach (long tid_user in ifw_ids)
                                {
                                    ulong tid_user_ul = (ulong)tid_user;
                                    sqlQuery.Parameters["@is_auth_user_following"].Value = 1;
                                    sqlQuery.Parameters["@auth_user_following_date"].Value = DateTime.Now;
                                    sqlQuery.Parameters["@tid_auth_user"].Value = tid_auth_user;
                                    sqlQuery.Parameters["@tid_user"].Value = tid_user_ul;
                                    sqlQuery.ExecuteNonQuery();
                                }
                                transaction.Commit();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ErrorReporting.Report("DataAccessLayerRaw->MarkIFWUsers", 0, "", ex);
                    }
                }
            }
        }

        /// <summary>
        /// Inserts one master_users_ff row per new pair in a single transaction. Any row that fails
        /// ends the loop, the batch is discarded because Commit is never reached, and the error is
        /// reported without being rethrown.
        /// </summary>
        private static void InsertNewUsersFF(SQLiteConnection sqlConn, string conn_string, long tid_auth_user, List<SnappedId> new_ids)
        {
            if (new_ids != null)
            {
                if (new_ids.Count > 0)
                {
                    try
                    {
                        using (SQLiteCommand sqlQuery = CommandMasterUsersFFInsert(sqlConn))
                        {
                            using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                            {
                                foreach (SnappedId id in new_ids)
                                {
                                    try
                                    {
                                        sqlQuery.Parameters["@tid_auth_user"].Value = tid_auth_user;
                                        sqlQuery.Parameters["@tid_user"].Value = id.tid;
                                        sqlQuery.Parameters["@is_user_following"].Value = (id.IsUserFollowing ? 1 : 0);
                                        // A following date is written only when the snapshot says
                                        // the relation holds. For example, IsUserFollowing true
                                        // with IsAuthUserFollowing false stores a
                                        // user_following_date and a NULL auth_user_following_date.
                                        if (id.IsUserFollowing) { sqlQuery.Parameters["@user_following_date"].Value = DateTime.Now; }
                                        else { sqlQuery.Parameters["@user_following_date"].Value = DBNull.Value; }
                                        sqlQuery.Parameters["@user_unfollowing_date"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@is_auth_user_following"].Value = (id.IsAuthUserFollowing ? 1 : 0);
                                        if (id.IsAuthUserFollowing) { sqlQuery.Parameters["@auth_user_following_date"].Value = DateTime.Now; }
                                        else { sqlQuery.Parameters["@auth_user_following_date"].Value = DBNull.Value; }
                                        sqlQuery.Parameters["@auth_user_unfollowing_date"].Value = DBNull.Value;
                                        // Every remaining flag starts at 0 for a new pair, which
                                        // is the same state ResetCheckedState restores for the
                                        // three check flags.
                                        sqlQuery.Parameters["@is_wum"].Value = 0;
                                        sqlQuery.Parameters["@is_block_follow"].Value = 0;
                                        sqlQuery.Parameters["@is_block_unfollow"].Value = 0;
                                        sqlQuery.Parameters["@is_protected_pending"].Value = 0;
                                        sqlQuery.Parameters["@is_checked"].Value = 0;
                                        sqlQuery.Parameters["@is_exclude_follow"].Value = 0;
                                        sqlQuery.Parameters["@is_exclude_unfollow"].Value = 0;

                                        sqlQuery.ExecuteNonQuery();
                                    }
                                    catch (Exception ex)
                                    {
                                        throw ex;
                                    }
                                }
                                transaction.Commit();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ErrorReporting.Report("DataAccessLayerRaw->InsertNewUsersFF", 0, "", ex);
                    }
                }
            }
        }

        /// <summary>
        /// Inserts one placeholder master_twitters row per id in a single transaction: only tid and
        /// last_updated carry values, and every profile and status column is NULL until
        /// UpdateExistingTwitters fills it. Failures discard the batch and are only reported.
        /// </summary>
        private static void InsertNewTwitters(SQLiteConnection sqlConn, string conn_string, long tid_auth_user, List<long> new_ids)
        {
            if (new_ids != null)
            {
                if (new_ids.Count > 0)
                {
                    try
                    {
                        using (SQLiteCommand sqlQuery = CommandMasterTwittersInsert(sqlConn))
                        {
                            using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                            {
                                foreach (long tid_user in new_ids)
                                {
                                    try
                                    {
                                        sqlQuery.Parameters["@tid"].Value = tid_user;
                                        // Every parameter must be given a value on each pass,
                                        // because the reused command would otherwise keep the
                                        // previous row's values.
                                        sqlQuery.Parameters["@screen_name"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@name"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@description"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@created_at"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@following_count"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@followers_count"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_count"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@fav_count"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@listed_count"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@location"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@url"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@profile_image_url"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@is_protected"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@is_verified"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@tzone"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_id"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_text"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_created_at"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_source_name"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_source_url"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_is_truncated"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_is_favourited"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_in_reply_to_status_id"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_in_reply_to_user_id"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_in_reply_to_screen_name"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_retweet_count"].Value = DBNull.Value;
                                        sqlQuery.Parameters["@status_is_retweeted"].Value = DBNull.Value;
                                        // last_updated records when the placeholder was created,
                                        // even though no profile data has been written yet.
                                        sqlQuery.Parameters["@last_updated"].Value = DateTime.Now;

                                        sqlQuery.ExecuteNonQuery();
                                    }
                                    catch (Exception ex)
                                    {
                                        throw ex;
                                    }
                                }
                                transaction.Commit();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ErrorReporting.Report("DataAccessLayerRaw->InsertNewTwitters", 0, "", ex);
                    }
                }
            }
        }

        /// <summary>
        /// Writes the full profile and the latest post for each user in one transaction. Any
        /// failing row ends the loop. The exception is caught below, so the transaction is disposed without Commit
        /// and none of the batch is written. The exception is reported and not passed on.
        /// </summary>
        private static void UpdateExistingTwitters(SQLiteConnection sqlConn, string conn_string, long tid_auth_user, List<TwitterUser> ids)
        {
            if (ids != null)
            {
                if (ids.Count > 0)
                {
                    try
                    {
                        using (SQLiteCommand sqlQuery = CommandMasterTwittersUpdate(sqlConn))
                        {
                            // Loaded before the transaction starts; if it throws, the outer catch
                            // below reports the error and no profile is updated.
                            Dictionary<string, byte> timezones = GetTimezone(sqlConn);
                            using (SQLiteTransaction transaction = sqlConn.BeginTransaction())
                            {
                                foreach (TwitterUser id in ids)
                                {
                                    try
                                    {
                                        sqlQuery.Parameters["@tid"].Value = id.ID;
                                        sqlQuery.Parameters["@screen_name"].Value = id.ScreenName;
                                        sqlQuery.Parameters["@name"].Value = id.Name;
                                        sqlQuery.Parameters["@description"].Value = id.Description;
                                        sqlQuery.Parameters["@created_at"].Value = id.CreatedAt;
                                        sqlQuery.Parameters["@following_count"].Value = id.FriendsCount;
                                        sqlQuery.Parameters["@followers_count"].Value = id.FollowersCount;
                                        sqlQuery.Parameters["@status_count"].Value = id.StatusesCount;
                                        sqlQuery.Parameters["@fav_count"].Value = id.FavoritesCount;
                                        sqlQuery.Parameters["@listed_count"].Value = id.ListedCount;
                                        sqlQuery.Parameters["@location"].Value = id.Location;
                                        sqlQuery.Parameters["@url"].Value = id.Url;
                                        sqlQuery.Parameters["@profile_image_url"].Value = id.ProfileImageUrl;
                                        sqlQuery.Parameters["@is_protected"].Value = id.IsProtected;
                                        sqlQuery.Parameters["@is_verified"].Value = id.IsVerified;
                                        // Time zone names are trimmed before lookup. A user with no
                                        // time zone, or one not in master_timezone, gets NULL.
                                        byte tzone;
                                        sqlQuery.Parameters["@tzone"].Value = timezones.TryGetValue((id.TimeZone ?? "").Trim(), out tzone) ? (object)tzone : DBNull.Value;

                                        // A user without a latest post gets NULL in all twelve
                                        // status columns, which clears whatever post the row held
                                        // before.
                                        if (id.Status != null)
                                        {
                                            sqlQuery.Parameters["@status_id"].Value = id.Status.ID;
                                            sqlQuery.Parameters["@status_text"].Value = id.Status.Text;
                                            sqlQuery.Parameters["@status_created_at"].Value = id.Status.CreatedAt;
                                            sqlQuery.Parameters["@status_source_name"].Value = id.Status.SourceName;
                                            sqlQuery.Parameters["@status_source_url"].Value = id.Status.SourceURL;
                                            sqlQuery.Parameters["@status_is_truncated"].Value = id.Status.IsTruncated;
                                            sqlQuery.Parameters["@status_is_favourited"].Value = id.Status.IsFavorited;
                                            sqlQuery.Parameters["@status_in_reply_to_status_id"].Value = id.Status.InReplyToStatusId;
                                            sqlQuery.Parameters["@status_in_reply_to_user_id"].Value = id.Status.InReplyToUserId;
                                            sqlQuery.Parameters["@status_in_reply_to_screen_name"].Value = id.Status.InReplyToScreenName;
                                            sqlQuery.Parameters["@status_retweet_count"].Value = id.Status.RetweetedCount;
                                            sqlQuery.Parameters["@status_is_retweeted"].Value = id.Status.IsRetweeted;
                                        }
                                        else
                                        {
                                            sqlQuery.Parameters["@status_id"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_text"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_created_at"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_source_name"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_source_url"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_is_truncated"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_is_favourited"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_in_reply_to_status_id"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_in_reply_to_user_id"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_in_reply_to_screen_name"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_retweet_count"].Value = DBNull.Value;
                                            sqlQuery.Parameters["@status_is_retweeted"].Value = DBNull.Value;
                                        }

                                        // Each row is stamped with its own local time at the
                                        // moment it is written.
                                        sqlQuery.Parameters["@last_updated"].Value = DateTime.Now;

                                        sqlQuery.ExecuteNonQuery();
                                    }
                                    catch (Exception ex)
                                    {
                                        throw ex;
                                    }
                                }
                                transaction.Commit();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ErrorReporting.Report("DataAccessLayerRaw->UpdateExistingTwitters", 0, "", ex);
                    }
                }
            }
        }

        /// <summary>
        /// Maps each master_timezone name to its tzone_id for UpdateExistingTwitters' lookup. Keys
        /// are stored exactly as they appear in the name column; only the lookup side trims its
        /// input.
        /// </summary>
        private static Dictionary<string, byte> GetTimezone(SQLiteConnection sqlConn)
        {
            try
            {
                Dictionary<string, byte> timezones = new Dictionary<string, byte>();

                string query = "Select * from master_timezone";
                using (SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn))
                {
                    using SQLiteDataReader drd = sqlQuery.ExecuteReader();
                    while (drd.Read())
                    {
                        // Dictionary.Add throws on a repeated name, and the explicit byte cast
                        // throws unless the reader returns tzone_id boxed as a byte. Either
                        // failure is reported and rethrown.
                        timezones.Add((string)drd["name"], (byte)drd["tzone_id"]);
                    }
                }

                return timezones;
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DataAccessLayerRaw->GetTimezone", 0, "", ex);
                throw ex;
            }
        }
        #endregion
        #endregion

        #region query commands
        /// <summary>
        /// Deletes one pair identified by account and user id; the caller sets both parameters
        /// before each execution.
        /// </summary>
        private static SQLiteCommand CommandMasterUsersFFDeleteSuspended(SQLiteConnection sqlConn)
        {
            string query = null;
            string table = "master_users_ff";
            query = "DELETE from " + table + " where tid_auth_user=@tid_auth_user AND tid_user=@tid_user";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
            return sqlQuery;
        }

        /// <summary>
        /// Sets is_wum, is_user_following and user_unfollowing_date for one pair; the caller sets
        /// all five parameters before each execution.
        /// </summary>
        private static SQLiteCommand CommandMasterUsersFFMarkWUM(SQLiteConnection sqlConn)
        {
            string query = null;
            string table = "master_users_ff";
            query = "UPDATE " + table + " SET is_wum=@is_wum, is_user_following=@is_user_following, user_unfollowing_date=@user_unfollowing_date where tid_auth_user=@tid_auth_user AND tid_user=@tid_user";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            sqlQuery.Parameters.Add(new SQLiteParameter("@is_wum"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@is_user_following"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@user_unfollowing_date"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
            return sqlQuery;
        }

        /// <summary>
        /// Sets is_auth_user_following and auth_user_unfollowing_date for one pair identified by
        /// account and user id.
        /// </summary>
        private static SQLiteCommand CommandMasterUsersFFMarkIUW(SQLiteConnection sqlConn)
        {
            string query = null;
            string table = "master_users_ff";
            query = "UPDATE " + table + " SET is_auth_user_following=@is_auth_user_following, auth_user_unfollowing_date=@auth_user_unfollowing_date where tid_auth_user=@tid_auth_user AND tid_user=@tid_user";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            sqlQuery.Parameters.Add(new SQLiteParameter("@is_auth_user_following"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@auth_user_unfollowing_date"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
            return sqlQuery;
        }

        /// <summary>
        /// Sets is_user_following and user_following_date for one pair identified by account and
        /// user id.
        /// </summary>
        private static SQLiteCommand CommandMasterUsersFFMarkWFM(SQLiteConnection sqlConn)
        {
            string query = null;
            string table = "master_users_ff";
            query = "UPDATE " + table + " SET is_user_following=@is_user_following, user_following_date=@user_following_date where tid_auth_user=@tid_auth_user AND tid_user=@tid_user";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            sqlQuery.Parameters.Add(new SQLiteParameter("@is_user_following"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@user_following_date"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
            return sqlQuery;
        }
        /// <summary>
        /// Sets is_auth_user_following and auth_user_following_date for one pair identified by
        /// account and user id.
        /// </summary>
        private static SQLiteCommand CommandMasterUsersFFMarkIFW(SQLiteConnection sqlConn)
        {
            string query = null;
            string table = "master_users_ff";
            query = "UPDATE " + table + " SET is_auth_user_following=@is_auth_user_following, auth_user_following_date=@auth_user_following_date where tid_auth_user=@tid_auth_user AND tid_user=@tid_user";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

            sqlQuery.Parameters.Add(new SQLiteParameter("@is_auth_user_following"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@auth_user_following_date"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
            return sqlQuery;
        }

        /// <summary>
        /// Builds a positional insert into a one-column temp table. A table name cannot be a SQL
        /// parameter, so tmptable is placed into the text directly; the callers pass fixed names.
        /// </summary>
        private static SQLiteCommand Command_TMPTwitterInsert(SQLiteConnection sqlConn, string tmptable)
        {
            try
            {
                string query = "";
                query = "insert into " + tmptable + " values (";
                query += "@tid_user ";
                query += " )";

                SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

                sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
                return sqlQuery;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Builds a positional insert of three values whose order must match the CREATE TEMP TABLE
        /// in ProcessSyncFF: tid_user, is_user_following, is_auth_user_following.
        /// </summary>
        private static SQLiteCommand Command_TMPInsert(SQLiteConnection sqlConn, string tmptable)
        {
            try
            {
                string query = "";
                query = "insert into " + tmptable + " values (";
                query += "@tid_user, ";
                query += "@is_user_following, ";
                query += "@is_auth_user_following )";

                SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);

                sqlQuery.Parameters.Add(new SQLiteParameter("@tid_user"));
                sqlQuery.Parameters.Add(new SQLiteParameter("@is_user_following"));
                sqlQuery.Parameters.Add(new SQLiteParameter("@is_auth_user_following"));
                return sqlQuery;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Selects stored pairs of one account whose user id is missing from the temp table.
        /// </summary>
        private static SQLiteCommand Command_TMPGetSuspended(SQLiteConnection sqlConn, string tmptable)
        {
            string query = null;
            query = "SELECT tid_user FROM master_users_ff WHERE tid_auth_user=@tid_auth_user AND tid_user NOT IN(SELECT tid_user FROM " + tmptable + ")";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            return sqlQuery;
        }

        /// <summary>
        /// The scalar subquery returns the matching temp row's tid_user, or NULL when there is
        /// none. SQLite treats NULL and 0 as false in WHERE, so a row matches only when a temp row
        /// exists with is_user_following 0 and a nonzero id.
        /// </summary>
        private static SQLiteCommand Command_TMPGetWUM(SQLiteConnection sqlConn, string tmptable)
        {
            string query = null;
            query = "SELECT tid_user FROM master_users_ff usr WHERE usr.tid_auth_user=@tid_auth_user AND usr.is_user_following=1 and (SELECT tid_user FROM " + tmptable + " t where usr.tid_user=t.tid_user and t.is_user_following=0)";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            return sqlQuery;
        }

        /// <summary>
        /// Same pattern as Command_TMPGetWUM, applied to is_auth_user_following: stored 1, snapshot
        /// 0.
        /// </summary>
        private static SQLiteCommand Command_TMPGetIUW(SQLiteConnection sqlConn, string tmptable)
        {
            string query = null;
            query = "SELECT tid_user FROM master_users_ff usr WHERE usr.tid_auth_user=@tid_auth_user AND usr.is_auth_user_following=1 and (SELECT tid_user FROM " + tmptable + " t where usr.tid_user=t.tid_user and t.is_auth_user_following=0)";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            return sqlQuery;
        }

        /// <summary>
        /// Same pattern applied to is_user_following: stored 0, snapshot 1.
        /// </summary>
        private static SQLiteCommand Command_TMPGetWFM(SQLiteConnection sqlConn, string tmptable)
        {
            string query = null;
            query = "SELECT tid_user FROM master_users_ff usr WHERE usr.tid_auth_user=@tid_auth_user AND usr.is_user_following=0 and (SELECT tid_user FROM " + tmptable + " t where usr.tid_user=t.tid_user and t.is_user_following=1)";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            return sqlQuery;
        }

        /// <summary>
        /// Same pattern applied to is_auth_user_following: stored 0, snapshot 1.
        /// </summary>
        private static SQLiteCommand Command_TMPGetIFW(SQLiteConnection sqlConn, string tmptable)
        {
            string query = null;
            query = "SELECT tid_user FROM master_users_ff usr WHERE usr.tid_auth_user=@tid_auth_user AND usr.is_auth_user_following=0 and (SELECT tid_user FROM " + tmptable + " t where usr.tid_user=t.tid_user and t.is_auth_user_following=1)";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            return sqlQuery;
        }

        /// <summary>
        /// SELECT * returns the temp columns in declared order, which the reader in ProcessSyncFF
        /// reads by position 0, 1 and 2.
        /// </summary>
        private static SQLiteCommand CommandMasterFFGetNewUsers(SQLiteConnection sqlConn, string tmptable)
        {
            string query = null;
            query = "SELECT * FROM " + tmptable + " WHERE tid_user NOT IN(SELECT tid_user FROM master_users_ff where tid_auth_user=@tid_auth_user)";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            sqlQuery.Parameters.Add(new SQLiteParameter("@tid_auth_user"));
            return sqlQuery;
        }

        /// <summary>
        /// Selects temp ids that have no master_twitters row; it takes no parameters.
        /// </summary>
        private static SQLiteCommand CommandMasterTwitersGetNewUsers(SQLiteConnection sqlConn, string tmptable)
        {
            string query = null;
            query = "SELECT tid_user FROM " + tmptable + " WHERE tid_user NOT IN(SELECT tid FROM master_twitters)";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            return sqlQuery;
        }

        /// <summary>
        /// Uses the same scalar-subquery test as the follow queries: a temp id counts as existing
        /// when master_twitters has a row with that tid, so an id of 0 never matches.
        /// </summary>
        private static SQLiteCommand CommandMasterTwitersGetExistingUsers(SQLiteConnection sqlConn, string tmptable)
        {
            string query = null;
            query = "SELECT tid_user FROM " + tmptable + " tmp WHERE (SELECT tid FROM master_twitters mt where tmp.tid_user=mt.tid)";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            return sqlQuery;
        }

        /// <summary>
        /// Each excluded id adds its own numbered parameter, so the command holds one parameter per
        /// account in master_users.
        /// </summary>
        private static SQLiteCommand CommandMasterTwitersPurgeLostTwitters(SQLiteConnection sqlConn, List<long> excluded_ids)
        {
            string query = null;
            query = "Delete FROM master_twitters WHERE tid NOT IN (SELECT DISTINCT tid_user FROM master_users_ff)";
            List<SQLiteParameter> parameters = new List<SQLiteParameter>();
            foreach (long excluded_id in excluded_ids)
            {
                // Numbers come from the count of parameters already added, giving @excluded_id0,
                // @excluded_id1 and so on, so no two names repeat.
                string param_name = "@excluded_id" + parameters.Count;
                query += " AND tid<>" + param_name;
                parameters.Add(new SQLiteParameter(param_name, excluded_id));
            }
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            foreach (SQLiteParameter parameter in parameters)
            {
                sqlQuery.Parameters.Add(parameter);
            }
            return sqlQuery;
        }

        /// <summary>
        /// Selects every account id from master_users; PurgeLostTwitters uses them as the ids to
        /// keep.
        /// </summary>
        private static SQLiteCommand CommandMasterUserGetIds(SQLiteConnection sqlConn)
        {
            string query = null;
            query = "SELECT tid_auth_user FROM master_users";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            return sqlQuery;
        }

        /// <summary>
        /// Selects every row of users_blocked_follow; it takes no parameters and does not read a
        /// temp table.
        /// </summary>
        private static SQLiteCommand Command_TMPGetAFBBlocked(SQLiteConnection sqlConn)
        {
            string query = null;
            query = "SELECT * FROM users_blocked_follow";
            SQLiteCommand sqlQuery = new SQLiteCommand(query, sqlConn);
            return sqlQuery;
        }
        #endregion


    }
}
