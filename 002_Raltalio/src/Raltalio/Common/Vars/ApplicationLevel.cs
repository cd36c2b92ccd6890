/*
 * Holds application-wide settings that are read from the StringResources table when the type first
 * initializes, in the order they are declared. It also builds database connection strings that
 * embed an MD5 hex digest of consumer_key.
 */
using System;
using System.Text;
using EmbeddedData;

namespace Raltalio.Common.Vars
{
    public class ApplicationLevel
    {
        public ApplicationLevel()
        {
        }

        // Application vars
        public static string app_name = StringResources.GetString(850);

        // Application Twitter Consumer Key and Secret
        public static string consumer_key = StringResources.GetString(863);
        public static string consumer_secret = StringResources.GetString(906);

        //App db name
        public static string app_db_name = StringResources.GetString(993);

        //User db name
        public static string user_db_name = StringResources.GetString(1012);

        //mail
        public static string mail_error_log = StringResources.GetString(1027);
        public static string mail_error_log_name = StringResources.GetString(1056);
        public static string mail_noreply = StringResources.GetString(1063);

        //app setup url
        public static string app_url = StringResources.GetString(1100);

        //appupdate url
        public static string app_update_url = StringResources.GetString(1137);

        //error report user label (offset assumed: the entry after app_update_url's)
        public static string PlaceHolderReporterUser = StringResources.GetString(1174);

        /// <summary>
        /// Both branches join the same pieces around db_path and the digest, and differ only in the
        /// leading string. Every DBType value other than Application, including all the aliases
        /// that equal User, takes the default branch.
        /// </summary>
        public static string BuildConnectionString(DBType db_type, string db_path)
        {
            switch (db_type)
            {
                case DBType.Application:
                    // CalculateMD5 reads consumer_key, so this depends on ApplicationLevel's
                    // static fields having been initialized, which happens before any static
                    // method of the class runs.
                    return StringResources.GetString(173) + db_path + StringResources.GetString(519) + CalculateMD5(ApplicationLevel.consumer_key) + StringResources.GetString(540);
                default:
                    return StringResources.GetString(543) + db_path + StringResources.GetString(519) + CalculateMD5(ApplicationLevel.consumer_key) + StringResources.GetString(540);
            }
        }

        public static string CalculateMD5(string Input, Encoding UseEncoding)
        {
            System.Security.Cryptography.MD5CryptoServiceProvider md5CryptoServiceProvider = new System.Security.Cryptography.MD5CryptoServiceProvider();
            byte[] cipherBytes = UseEncoding.GetBytes(Input);
            cipherBytes = md5CryptoServiceProvider.ComputeHash(cipherBytes);
            // BitConverter.ToString gives uppercase hex pairs joined by hyphens, so a 16-byte hash
            // becomes 47 characters. Replace then deletes every occurrence of the string at offset
            // 847.
            return BitConverter.ToString(cipherBytes).Replace(StringResources.GetString(847), "");
        }

        public static string CalculateMD5(string Input)
        {
            // For characters outside ASCII, the bytes hashed, and so the digest, depend on
            // whatever Encoding.Default is on the machine.
            return ApplicationLevel.CalculateMD5(Input, Encoding.Default);
        }
    }
}
