using System.ServiceModel;
using System.ServiceProcess;

namespace RaltalioServiceHostConsole
{
    /// <summary>
    /// The Windows service that Program runs: it hosts RaltalioService.TwitterService with the
    /// endpoints from the configuration file while the service runs.
    /// </summary>
    public class RaltalioServiceHost : ServiceBase
    {
        private ServiceHost serviceHost = null;

        public RaltalioServiceHost()
        {
            // The name ProjectInstaller registers the service under.
            ServiceName = "RaltalioService";
        }

        protected override void OnStart(string[] args)
        {
            serviceHost = new ServiceHost(typeof(RaltalioService.TwitterService));
            serviceHost.Open();
        }

        protected override void OnStop()
        {
            if (serviceHost != null)
            {
                serviceHost.Close();
                serviceHost = null;
            }
        }
    }
}
