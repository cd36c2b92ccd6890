/*
 * Builds a plain-text error report and hands it to a web feedback poster. Report collects the
 * application name and entry assembly version, the OS details, the detected .NET versions, and the
 * user's screen name and id. When an exception is given, it also adds that exception's message,
 * source and stack trace, and those of its direct inner exception. The text then goes to
 * Webpost.PostFeedbackAsync as a debug issue, and any exception raised along the way is caught and
 * dropped, so callers never see a failure from reporting.
 */
using System;
using System.Diagnostics;
using System.Reflection;

namespace Raltalio.ErrorReporter
{
    public class ErrorReporting
    {
        /// <summary>
        /// ex may be null; function_name is not written into the text but passed to the post call.
        /// </summary>
        public static void Report(String function_name, long user_id, String screen_name, Exception ex)
        {
            try
            {
                var webpost = new Vue.Intrn.Webpost();


                String text = "";


                text += "---Information---";
                // If GetEntryAssembly returns null here, the exception is swallowed by the catch
                // below and nothing is posted.
                text += Common.Vars.ApplicationLevel.app_name + ": " + Assembly.GetEntryAssembly().GetName().Version.ToString();
                text += Environment.NewLine;
                text +=Vue.Intrn.InternSystem.GetOSDetails();            
                text += Environment.NewLine;
                text += "---.Net Version Monitored---" + Environment.NewLine;
                // Writes one "Key: Value" line for each pair DetectDotNet yields.
                foreach (var de in Vue.Intrn.InternSystem.DetectDotNet())
                {
                    text += de.Key + ": " + de.Value;
                    text += Environment.NewLine;
                }
                text += Environment.NewLine;
                text += "--- " + Common.Vars.ApplicationLevel.PlaceHolderReporterUser +" " + screen_name + " USER ID" + user_id + " ---" + Environment.NewLine;
                text += "APPLICATION ERROR";
                // With a null ex the report ends at "APPLICATION ERROR", with no exception
                // sections and no "ERROR LOGGED" marker.
                if (ex != null)
                {
                    text += Environment.NewLine;

                    text += "--- Exception Message ---";
                    text += Environment.NewLine;
                    
                    text += ex.Message;

                    text += Environment.NewLine;
                    text += Environment.NewLine;
                    text += "--- Exception Source ---";
                    text += Environment.NewLine;

                    // A null Source becomes empty, so the section header still appears with a
                    // blank body.
                    text+= ex.Source == null ? "" : ex.Source;

                    text += Environment.NewLine;
                    text += Environment.NewLine;

                    text += "--- Exception StackTrace ---";
                    text += Environment.NewLine;

                    text += ex.StackTrace == null ? "" : ex.StackTrace;
                    text += Environment.NewLine;
                    text += Environment.NewLine;
                    // Only the direct inner exception is written; deeper nested inner exceptions
                    // are not included.
                    if (ex.InnerException != null)
                    {
                        text += "--- INNER Exception Message ---";
                        text += Environment.NewLine;

                        text += ex.InnerException.Message;
                        
                        text += Environment.NewLine;
                        text += Environment.NewLine;
                        text += "--- INNER Exception Source ---";
                        text += Environment.NewLine;
                        text += ex.InnerException.Source == null ? "" : ex.InnerException.Source;

                        text += Environment.NewLine;
                        text += Environment.NewLine;

                        text += "--- INNER Exception StackTrace ---";
                        text += Environment.NewLine;
                        text += ex.InnerException.StackTrace == null ? "" : ex.InnerException.StackTrace;

                        text += Environment.NewLine;
                        text += Environment.NewLine;
                    }
                    text += "ERROR LOGGED";
                }

 

                // Sends the finished text as a Debug_Issue, with the shared application name,
                // error-log mail settings and no-reply address.
                webpost.PostFeedbackAsync(Vue.Intrn.Webpost.Enum_FeedbackType.Debug_Issue,
                    Common.Vars.ApplicationLevel.app_name,
                    function_name, Common.Vars.ApplicationLevel.app_name,Common.Vars.ApplicationLevel.mail_error_log, Common.Vars.ApplicationLevel.mail_error_log_name,
                    Common.Vars.ApplicationLevel.mail_noreply,
                    text);
               

            }
            catch (Exception  )
            {
   
            }

        }

    }

}
