using System.ServiceProcess;

namespace RaltalioServiceHostConsole
{
    class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        static void Main(string[] args)
        {
            // Blocks until the service stops; the Service Control Manager must launch this
            // process.
            ServiceBase.Run(new RaltalioServiceHost());
        }
    }
}
