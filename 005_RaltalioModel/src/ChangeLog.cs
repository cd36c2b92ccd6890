/*
 * Holds an observable list of change-log entries, each pairing a date, a category from EnumLogType
 * and a text. As an ObservableCollection, the list raises change notifications when entries are
 * added or removed.
 */
using System;
using System.Collections.ObjectModel;

namespace Raltalio.Model
{
    #region ChangeLog
    public class ChangeLog : ObservableCollection<Log>
    {
    }
    #endregion

    #region Log
    public class Log
    {
        #region プロパティ
        #region 更新日
        public DateTime Date { get; set; }
        #endregion

        #region ログの種類
        public EnumLogType Type { get; set; }
        #endregion

        #region テキスト
        public string LogText { get; set; }
        #endregion
        #endregion

        #region EnumLogType
        public enum EnumLogType
        {
            Unknown,
            Announcement,
            BugFixed,
            Update,
            New,
            Featured,
        };
        #endregion

        #region コンストラクタ
        public Log() { }
        /// <summary>
        /// Sets all three properties at once. The parameterless constructor instead leaves Date at
        /// DateTime.MinValue, Type at Unknown and LogText null.
        /// </summary>
        public Log(DateTime date, EnumLogType type, string logtext)
        {
            Date = date;
            Type = type;
            LogText = logtext;
        }
        #endregion
    }
    #endregion
}
