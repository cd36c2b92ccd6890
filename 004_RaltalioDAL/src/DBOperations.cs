/*
 * Locates, checks and creates the password-protected SQLite databases the application keeps under
 * the user's local application data folder. Paths come from GetDBPath and GetFullDBPath, and
 * GetConnectionString and CreateDB derive the same password from the consumer key, so a database
 * built by CreateDB opens with the string GetConnectionString returns. CreateDB builds the schema
 * from a script embedded in the assembly. ExtensionMethods adds NextId for computing the next
 * integer key of an entity query.
 */
using System;
using System.Linq;
using System.Linq.Expressions;
using System.Data.Objects;
using System.Data.Objects.DataClasses;
using System.Data.SQLite;
using System.IO;
using System.Reflection;
using Raltalio.Common;
using Raltalio.Common.Vars;
using Raltalio.ErrorReporter;

namespace Raltalio.DAL
{
    public class  DBOperations
    {
        /// <summary>
        /// Returns LocalApplicationData\app_name\db\ with a trailing backslash, so callers can
        /// append a file name directly, and creates the folder when it does not yet exist.
        /// </summary>
        internal static string GetDBPath()
        {
            string strdb_path = "";
            try
            {
                strdb_path = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\\"
                    + ApplicationLevel.app_name + "\\db\\";
                if (!Directory.Exists(strdb_path))
                {
                    Directory.CreateDirectory(strdb_path);
                }
            }
            catch (Exception er)
            {
                // Failures are reported, then rethrown, so callers never receive a path to a
                // folder that could not be made.
                ErrorReporting.Report("DBOperations->GetDBPath", 0, "", er);
                throw er;
            }
            return strdb_path;
        }

        /// <summary>
        /// DBType.App maps to the application database file; every other DBType value maps to the
        /// user database file.
        /// </summary>
        public static string GetFullDBPath(DBType db_type, string user_db_name = "")
        {
            string dbFullPath = "";
            if (db_type == DBType.App)
            {
                dbFullPath = GetDBPath() + ApplicationLevel.app_db_name;
            }
            else
            {
                dbFullPath = GetDBPath() + ApplicationLevel.user_db_name;
            }

            return dbFullPath;

        }

        /// <summary>
        /// New=False means the connection string opens an existing file rather than creating one,
        /// so CreateDB must have run first.
        /// </summary>
        public static string GetConnectionString(DBType db_type)
        {
            return string.Format(@"Data Source={0};Password={1};New=False;Compress=False;", GetFullDBPath(db_type), 
                ApplicationLevel.CalculateMD5(ApplicationLevel.consumer_key));
        }

        /// <summary>
        /// Any exception while reading the data source is treated as the database being absent.
        /// </summary>
        public static bool IsDBExist(System.Data.Objects.ObjectContext obj_ctx)
        {
            try
            {
                if (File.Exists(obj_ctx.Connection.DataSource))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception er)
            {
                return false;
            }

        }

        public static bool IsDBExist(string db_path)
        {
            try
            {
                if (File.Exists(db_path))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception er)
            {
                return false;
            }

        }

        /// <summary>
        /// Returns true only when every schema statement and, for the App type, the credentials row
        /// have been committed; any exception yields false.
        /// </summary>
        public static bool CreateDB(DBType db_type, string db_path)
        {
            string connection_string = string.Format("Data Source={0}", db_path);
            SQLiteConnection.CreateFile(db_path);
            SQLiteConnection conn = new SQLiteConnection(connection_string);
            // The password is set before Open, and it is the same value GetConnectionString uses
            // later.
            conn.SetPassword(ApplicationLevel.CalculateMD5(ApplicationLevel.consumer_key));
            
            try
            {
                conn.Open();
                SQLiteCommand non_Query = conn.CreateCommand();

                string sql_create_script = "";
                Assembly script_assembly = Assembly.GetExecutingAssembly();
                
                //get the data stream
                Stream resource_stream;

                //creating schema 
                if (db_type == DBType.App)
                {
                    resource_stream = script_assembly.GetManifestResourceStream(
                        "Raltalio.DAL.schema._0._1.app.sqlce");
                }
                else
                {
                    resource_stream = script_assembly.GetManifestResourceStream(
                        "Raltalio.DAL.schema._0._1.user.sqlce");
                }

                //read the script string from the stream
                sql_create_script = new StreamReader(resource_stream).ReadToEnd();
                resource_stream.Close();
                resource_stream = null;

                // Statements are split on semicolons, so the script must not contain a semicolon
                // inside a single statement. For "CREATE TABLE a(x);\n" the pieces are "CREATE
                // TABLE a(x)" and "\n", and the second trims to empty and is skipped.
                string[] sql_statements = sql_create_script.Split(';');
                
                // The schema statements and the credentials insert share one transaction, so an
                // error before Commit leaves none of them committed.
                SQLiteTransaction conn_transaction = conn.BeginTransaction();
                foreach (string sql in sql_statements)
                {
                    if (!String.IsNullOrEmpty(sql.Trim()))
                    {
                        non_Query.CommandText = sql;
                        non_Query.ExecuteNonQuery();
                    }
                }
                // The application database holds the application's own consumer key and secret,
                // which the client reads back from vendor_credentials.
                if (db_type == DBType.App)
                {
                    non_Query.CommandText = "INSERT INTO vendor_credentials (ConsumerKey, ConsumerSecret) VALUES (@ConsumerKey, @ConsumerSecret)";
                    non_Query.Parameters.AddWithValue("@ConsumerKey", ApplicationLevel.consumer_key);
                    non_Query.Parameters.AddWithValue("@ConsumerSecret", ApplicationLevel.consumer_secret);
                    non_Query.ExecuteNonQuery();
                }
                
                conn_transaction.Commit();
                conn_transaction.Dispose();
                
                non_Query.Dispose();
                conn.Close();
                return true;
            }
            catch (Exception er)
            {
                return false;
            }
            finally
            {
                // Closes the connection when an exception skipped the Close in the try block.
                if (conn != null && conn.State != System.Data.ConnectionState.Closed) { conn.Close(); conn = null; }
            }
        }

    }

    public static class ExtensionMethods
    {
        // Returns the next ID that would be used in the specified table,
        // assuming the specified selector identifies the primary key field
        // of the table.
        public static TResult NextId<TSource, TResult>(this ObjectQuery<TSource> table,
                                       Expression<Func<TSource, TResult>> selector)
                where TSource : class
        {
            // An empty table yields default(TResult), which is 0 for int, so the first id becomes
            // 1.
            TResult last = (table.Any() ? table.Max(selector) : default(TResult));
            // Only int keys are incremented: a maximum of 7 returns 8. Any other key type returns
            // the current maximum, or its default, unchanged.
            if (last is int) last = (TResult)((object)((int)((object)last) + 1));
            return last;
        }
    }
}
