/*
 * Provides message-box strings: the caption copies ApplicationLevel.app_name when this type
 * initializes, and the connection error comes from the string table at offset 1.
 */
using System.Text;
using EmbeddedData;

namespace Raltalio.Common.Vars
{
    public class MessageVars
    {
        public MessageVars()
        {
        }

        // General message boxes
        public static string msg_Caption = ApplicationLevel.app_name;
        public static string msg_AppDBConnectionError = StringResources.GetString(1);
    }
}
