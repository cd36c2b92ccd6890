/*
 * Wraps the two Entity Framework contexts the program uses, one for the application database and
 * one for the user database, and offers static helpers around them. The constructor builds both
 * connection strings into shared static fields and opens a context on each. Refresh and Dispose
 * close and reopen those contexts, committing pending edits on the way. The Verify methods check
 * that each database file exists and create it when missing, reporting failures as false instead
 * of throwing. GetConnectionString and SaveTwitterUser report errors and then rethrow them, and
 * SaveTwitterUser inserts or updates a Twitter profile in the user store, keyed by its Twitter ID.
 */
using System;
using System.Data.Entity;
using System.Linq;
using Raltalio.Model;
using Raltalio.DAL;
using Raltalio.Common;
using System.Data.SqlClient;
using Raltalio.Common.Vars;
using System.Data;
using Raltalio.ErrorReporter;
using Raltalio.Model.RaltalioServiceRef;
using System.Windows;

namespace Raltalio.ViewModel
{
    /// <summary>
    /// あらゆる箇所から利用する可能性のあるメスッド等はここに記述する。
    /// </summary>
    public class DataAccessLayer : IDisposable
    {
        /// <summary>
        /// Both contexts are owned by this instance and are null between Dispose and the next
        /// Refresh.
        /// </summary>
        private AppEntities appe = null;
        private UserEntities usere = null;
        /// <summary>
        /// Static, so every instance shares the last strings written by any constructor; Refresh
        /// reopens with these values rather than computing them again.
        /// </summary>
        public static string ApplicationConnectionString = "";
        public static string UserConnectionString = "";

        public DataAccessLayer()
        {
            // Called without a database name, so the user string comes from whatever path
            // GetFullDBPath gives for an empty name. A failure here is reported and rethrown, so
            // construction fails with it.
            ApplicationConnectionString = GetConnectionString(DBType.AppDB);
            UserConnectionString = GetConnectionString(DBType.UserDB);

            appe = new AppEntities(ApplicationConnectionString);
            usere = new UserEntities(UserConnectionString);
        }

        /// <summary>
        /// オブジェクトリソースを破棄し、
        /// システムリソースを通常の状態に戻す。
        /// </summary>
        public void Dispose()
        {
            // Closing commits the user store first, then the application store, and releases both
            // even when a save throws. After this call both contexts are null, so no other member
            // can be used until Refresh runs; a second call does nothing.
            if (usere == null) return;
            try
            {
                usere.SaveChanges();
                usere.AcceptAllChanges();

                appe.SaveChanges();
                appe.AcceptAllChanges();
            }
            finally
            {
                usere.Dispose();
                usere = null;

                appe.Dispose();
                appe = null;
            }
        }

        /// <summary>
        /// データベースのエンティティを破棄して再取得する。
        /// </summary>
        public void Refresh()
        {
            // Dispose saves pending changes in both stores before closing, so a refresh commits
            // edits rather than discarding them; the new contexts then read fresh from the
            // database.
            this.Dispose();

            appe = new AppEntities(ApplicationConnectionString);
            usere = new UserEntities(UserConnectionString);
        }

        /// <summary>
        /// アプリケーションDBエンティティ
        /// </summary>
        public AppEntities ApplicationEntities
        {
            // Returns null once Dispose has run, until Refresh reopens the context.
            get
            {
                return appe;
            }
        }

        /// <summary>
        /// ユーザDBエンティティ
        /// </summary>
        public UserEntities UserEntities
        {
            get
            {
                return usere;
            }
        }

        /// <summary>
        /// データベースに挿入、変更、更新ばされたオブジェクト状態の変更を保存する
        /// </summary>
        public void SaveChanges()
        {
            // Two separate saves with no shared transaction: the application store is written
            // first, and if it throws, the user store is left unsaved.
            appe.SaveChanges();
            usere.SaveChanges();
        }

        /// <summary>
        /// アプリケーションデータベースの接続チェック。
        /// データベースが存在しない場合は作成する。
        /// 接続できた場合はtrueを返す。
        /// </summary>
        /// <returns>真理値</returns>
        public static bool VerifyAppDB()
        {
            try
            {
                using (AppEntities e = new AppEntities(GetConnectionString(DBType.AppDB)))
                {
                    // Existence is judged by the database file path, not by opening the
                    // connection; a missing file is created, and a failed creation yields false.
                    if (!DBOperations.IsDBExist(DBOperations.GetFullDBPath(DBType.AppDB)))
                    {
                        if (!DBOperations.CreateDB(DBType.AppDB, DBOperations.GetFullDBPath(DBType.AppDB)))
                        {
                            return false;
                        }
                    }
                }
            }
            catch (Exception e)
            {
                #region Error Reporting
                // Any exception is reported and turned into false, so callers only see the
                // boolean.
                ErrorReporting.Report("DataAccessLayer->VerifyAppDB", 0, "", e);
                #endregion
                return false;
            }
            return true;
        }

        /// <summary>
        /// ユーザデータベースの接続チェック。
        /// データベースが存在しない場合は作成する。
        /// 接続できた場合はtrueを返す。
        /// </summary>
        /// <returns>真理値</returns>
        public static bool VerifyUserDB()
        {
            try
            {
                using (UserEntities u = new UserEntities(GetConnectionString(DBType.UserDB)))
                {
                    // Same flow as VerifyAppDB, applied to the user database path.
                    if (!DBOperations.IsDBExist(DBOperations.GetFullDBPath(DBType.UserDB)))
                    {
                        if (!DBOperations.CreateDB(DBType.UserDB, DBOperations.GetFullDBPath(DBType.UserDB)))
                        {
                            return false;
                        }
                    }
                }
            }
            catch (Exception e)
            {
                #region Error Reporting
                ErrorReporting.Report("DataAccessLayer->VerifyUserDB", 0, "", e);
                #endregion
                return false;
            }
            return true;
        }

        /// <summary>
        /// 指定データベースの接続文字列を返す
        /// </summary>
        /// <param name="db_type">対象データベース</param>
        /// <param name="user_db_name">
        /// ユーザデータベースの場合、データベースの名前を指定しなければならない
        /// </param>
        /// <returns>接続文字列</returns>
        public static string GetConnectionString(DBType db_type, string user_db_name = "")
        {
            try
            {
                // For example, GetConnectionString(DBType.AppDB) resolves the application database
                // path and passes it with the type to BuildConnectionString.
                string DBPath = DBOperations.GetFullDBPath(db_type, user_db_name);
                return ApplicationLevel.BuildConnectionString(db_type, DBPath);
            }
            catch (Exception e)
            {
                #region Error Reporting
                // The error is reported here and then rethrown, so the caller still receives it.
                ErrorReporting.Report("DataAccessLayer->GetConnectionString", 0, "", e);
                #endregion
                throw e;
            }
        }
        /// <summary>
        /// TwitterAPIから取得したTwitterデータを更新する
        /// </summary>
        /// <param name="tUser"></param>
        /// <param name="usere"></param>
        public static void SaveTwitterUser(TwitterUser tUser, UserEntities usere)
        {
            master_twitters mt;
            try
            {
                //TwitterUserの存在チェック
                mt = new master_twitters();
                // Looks up the stored row by Twitter ID and loads its time zone too; when no row
                // is found, the user is inserted in the else branch.
                mt = usere.master_twitters.Include("master_timezone").Where(u => u.tid == tUser.ID).FirstOrDefault();
                if (mt != null)
                {
                    mt.screen_name = tUser.ScreenName;
                    mt.name = tUser.Name;
                    mt.description = tUser.Description;
                    mt.created_at = tUser.CreatedAt;
                    mt.following_count = tUser.FriendsCount;
                    mt.followers_count = tUser.FollowersCount;
                    mt.status_count = tUser.StatusesCount;
                    mt.fav_count = tUser.FavoritesCount;
                    mt.listed_count = tUser.ListedCount;
                    mt.location = tUser.Location;
                    mt.url = tUser.Url;
                    mt.profile_image_url = tUser.ProfileImageUrl;
                    mt.is_protected = tUser.IsProtected;
                    // Time zones are matched by name with both sides lowercased; when no name
                    // matches, the link is set to null.
                    mt.master_timezone = usere.master_timezone.Where(tz => tz.name.ToLower() == tUser.TimeZone.ToLower()).FirstOrDefault();
                    mt.is_verified = tUser.IsVerified;
                    mt.last_updated = DateTime.Now;
                    // Saves on the passed context right away, which also commits anything else
                    // pending in that context.
                    usere.SaveChanges();
                }
                else
                {
                    //存在しない場合はその他ユーザとして新規登録
                    mt = new master_twitters();
                    mt.tid = tUser.ID;
                    mt.screen_name = tUser.ScreenName;
                    mt.name = tUser.Name;
                    mt.description = tUser.Description;
                    mt.created_at = tUser.CreatedAt;
                    mt.following_count = tUser.FriendsCount;
                    mt.followers_count = tUser.FollowersCount;
                    mt.status_count = tUser.StatusesCount;
                    mt.fav_count = tUser.FavoritesCount;
                    mt.listed_count = tUser.ListedCount;
                    mt.location = tUser.Location;
                    mt.url = tUser.Url;
                    mt.profile_image_url = tUser.ProfileImageUrl;
                    mt.is_protected = tUser.IsProtected;
                    mt.master_timezone = usere.master_timezone.Where(tz => tz.name.ToLower() == tUser.TimeZone.ToLower()).FirstOrDefault();
                    mt.is_verified = tUser.IsVerified;
                    mt.last_updated = DateTime.Now;
                    // New rows get the same fields plus tid, which is the key the lookup above
                    // searches on.
                    usere.AddTomaster_twitters(mt);
                    usere.SaveChanges();
                }
            }
            catch (Exception e)
            {
                #region Error Reporting
                // The report carries the user's ID and screen name when the user is available; the
                // exception is then rethrown to the caller.
                if (tUser != null)
                {
                    ErrorReporting.Report("LoginProcessingVM->_tModelContext_SyncCompleted", tUser.ID, tUser.ScreenName, e);
                }
                else
                {
                    ErrorReporting.Report("LoginProcessingVM->_tModelContext_SyncCompleted", 0, "", e);
                }
                #endregion
                throw e;
            }
        }
    }
}
