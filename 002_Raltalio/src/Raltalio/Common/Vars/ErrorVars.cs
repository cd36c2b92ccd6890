/*
 * Defines error text as constants. The lowercase "Code" constants are fragments of error messages,
 * and most of them have a "Display" partner holding the text shown to the user. Because these are
 * const, their values are compiled into every caller, so changing one means rebuilding the
 * assemblies that reference it.
 */
namespace Raltalio.Common.Vars
{
    public class ErrorVars
    {
        //Error codes and logs

        //Validation Error
        public const string error_ValidationInvalidCode = "invalid oauth_verifier parameter";
        /// <summary>
        /// This is the user-facing message paired with error_ValidationInvalidCode.
        /// </summary>
        public const string error_ValidationInvalidCodeDisplay = "Invalid Validation Code!";
        public const string error_ValidationExpiredCode = "invalid / expired token";
        public const string error_ValidationExpiredCodeDisplay = "Expired Validation Code! Please click regenerate link to get a new code.";
        /// <summary>
        /// This has no matching code constant and serves as the general validation message.
        /// </summary>
        public const string error_ValidationGeneralDisplay = "Unable to validate code, please try again.";

        //Access Error
        public const string error_UnauthorizedAccessCode = "(401) unauthorized";
        public const string error_ValidationFailedCode = "failed to validate oauth signature and token";
        /// <summary>
        /// OAuth signatures carry a timestamp, so a wrong local clock can make signature validation
        /// fail. That is why this message asks the user to fix their time.
        /// </summary>
        public const string error_ValidationFailedCodeDisplay = "Incorrect local time, please try to correct your local time.";
        public const string error_RevokedAccessCode = "could not authenticate with oauth";
        public const string error_RevokedAccessCodeDisplay = "Unable to authenticate with twitter, please validate again.";

        //Service
        public const string error_ServiceOffline = "Error connecting Raltalio service, either software installation is corrupt or try to restart your computer. Please contact support.";

        //No Internet
        public const string error_TwitterNoInternet = "Unable to connect twitter, please check your internet connection.";
    }
}
