using Raltalio.Common.Vars;

namespace Raltalio.Model.Common
{
    /// <summary>
    /// Client-side settings of the model: the endpoint configuration name of ITwitterService
    /// (App.config's client section) and the texts shown to the user on a failed call.
    /// </summary>
    public static class Config
    {
        public const string WebSvcEndPoint = "WSHttpBinding_ITwitterService";

        public static class ErrorMsg
        {
            // The client's handler tells the offline service by this prefix and shows its own text.
            public const string UNKNOWN_ERROR = "Service Offline";
            public const string NO_INTERNET = ErrorVars.error_TwitterNoInternet;
            public const string PIN_FAIL = ErrorVars.error_ValidationInvalidCodeDisplay;
            public const string GENERAL_ERROR = ErrorVars.error_ValidationGeneralDisplay;
        }
    }
}
