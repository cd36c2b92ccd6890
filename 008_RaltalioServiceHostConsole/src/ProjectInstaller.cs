/*
 * Installs the program as an automatically starting LocalSystem service, first replacing any
 * service already registered under the same name. Install stops and uninstalls that earlier
 * registration, then runs the standard install. Once the install is committed, OnCommitted starts
 * the service. The constructor must call InitializeComponent, because Install and OnCommitted both
 * read the service name it sets.
 */
using System.ComponentModel;
using System.ServiceProcess;
using System.Linq;
using System.Collections;
using System.Configuration.Install;

namespace RaltalioServiceHostConsole
{
    [RunInstaller(true)]
    public class ProjectInstaller : System.Configuration.Install.Installer
    {
        private IContainer components = null;

        private System.ServiceProcess.ServiceProcessInstaller ServiceProcessInstaller1;
        private System.ServiceProcess.ServiceInstaller ServiceInstaller1;

        public ProjectInstaller()
        {
            InitializeComponent();
        }

        public override void Install(IDictionary stateSaver)
        {
            try
            {
                // Services are matched by exact ServiceName, so a copy left over from an earlier
                // install is found and removed instead of clashing with the new registration.
                var serviceControllerCollection = ServiceController.GetServices().Where(sc => sc.ServiceName == ServiceInstaller1.ServiceName);
                if (serviceControllerCollection.Count() != 0)
                {
                    using (var serviceController = serviceControllerCollection.First())
                    {
                        if (serviceController.Status != ServiceControllerStatus.Stopped)
                        {
                            // WaitForStatus blocks until the stop has finished, so the uninstall
                            // below never acts on a service that is still shutting down.
                            serviceController.Stop();
                            serviceController.WaitForStatus(ServiceControllerStatus.Stopped);
                        }
                    }

                    // The installer is given a fresh context so that its Uninstall has one when
                    // called directly here.
                    ServiceInstaller1.Context = new InstallContext();
                    ServiceInstaller1.Uninstall(null);
                }
                
                base.Install(stateSaver);
            }
            catch (System.Exception e)
            {
                throw e;
            }
        }

        protected override void OnCommitted(System.Collections.IDictionary savedState)
        {
            try
            {
                // The base commit runs first, so the service is registered before it is opened and
                // started.
                base.OnCommitted(savedState);

                using (var serviceController = new ServiceController(ServiceInstaller1.ServiceName))
                {
                    if (serviceController != null && serviceController.Status != ServiceControllerStatus.Running)
                    {
                        serviceController.Start();
                    }
                }
            }
            catch (System.Exception e)
            {
                throw e;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The process installer sets the account the service runs under; the service installer
        /// sets its name, description and start mode.
        /// </summary>
        private void InitializeComponent() 
        { 	
            ServiceProcessInstaller1 = new System.ServiceProcess.ServiceProcessInstaller(); 
            ServiceInstaller1 = new System.ServiceProcess.ServiceInstaller(); 
            ServiceProcessInstaller1.Account = System.ServiceProcess.ServiceAccount.LocalSystem; 
            ServiceProcessInstaller1.Password = null; 
            ServiceProcessInstaller1.Username = null; 
            ServiceInstaller1.Description = "Raltalio Service"; 
            ServiceInstaller1.DisplayName = "Raltalio"; 
            ServiceInstaller1.ServiceName = "RaltalioService"; 
            ServiceInstaller1.StartType = System.ServiceProcess.ServiceStartMode.Automatic; 
            this.Installers.AddRange(new System.Configuration.Install.Installer[] { ServiceProcessInstaller1, ServiceInstaller1 });  
        } 
    }
}
