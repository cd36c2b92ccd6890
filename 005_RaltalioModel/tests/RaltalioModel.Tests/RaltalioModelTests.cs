/*
 * Runs the model's tests against a real service host started in a separate application domain.
 * xUnit creates one HostFixture for the RaltalioModelTests class and disposes it after that
 * class's tests. The fixture's constructor creates the domain and runs Start inside it. Dispose
 * runs Stop in the same domain and then unloads it. UtilitiesTests needs no host and runs without
 * the fixture.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.ServiceProcess;
using System.Threading;
using Raltalio.Model.Common;
using RaltalioServiceHostConsole;
using Xunit;

namespace Raltalio.Model.Tests
{
    /// <summary>
    /// Starts the service as the service manager does, through RaltalioServiceHost.OnStart, in an
    /// application domain of its own with the host's configuration (RaltalioServiceHostConsole.exe.config),
    /// while the tests call it with the client's configuration, as Raltalio.exe does.
    /// </summary>
    public class HostFixture : IDisposable
    {
        /// <summary>
        /// Start and Stop both run inside hostDomain through DoCallBack, so they use that domain's
        /// copy of this static field, and Stop finds the host that Start created.
        /// </summary>
        private static RaltalioServiceHost host;
        private readonly AppDomain hostDomain;

        public HostFixture()
        {
            hostDomain = AppDomain.CreateDomain("RaltalioServiceHost", null, new AppDomainSetup
            {
                ApplicationBase = AppDomain.CurrentDomain.BaseDirectory,
                ConfigurationFile = typeof(RaltalioServiceHost).Assembly.Location + ".config"
            });
            // Another test run may hold the host's address for a moment: wait for it.
            for (int attempt = 1; ; attempt++)
            {
                // An exception thrown by Start in the other domain comes back through DoCallBack.
                // The filter makes attempts 1 to 29 sleep one second and retry, each with a new
                // host; the exception from attempt 30 escapes the constructor.
                try { hostDomain.DoCallBack(Start); return; }
                catch (Exception) when (attempt < 30) { Thread.Sleep(1000); }
            }
        }

        public void Dispose()
        {
            hostDomain.DoCallBack(Stop);
            AppDomain.Unload(hostDomain);
        }

        private static void Start()
        {
            host = new RaltalioServiceHost();
            Call("OnStart", new object[] { new string[0] });
        }

        private static void Stop()
        {
            Call("OnStop", new object[0]);
        }

        private static void Call(string name, object[] args)
        {
            // OnStart and OnStop are protected instance members of ServiceBase, so they are looked
            // up with NonPublic and Instance flags; invoking them on the host calls its overrides.
            typeof(ServiceBase).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(host, args);
        }
    }

    public class RaltalioModelTests : IClassFixture<HostFixture>
    {
        [Fact]
        public void ConstructorAndIsOnlineReachTheRunningService()
        {
            RaltalioModel model = new RaltalioModel("consumer key", "consumer secret");

            Assert.True(model.IsOnline());
        }

        [Fact]
        public void UpdateRaltalioUpdaterExecReplacesTheUpdaterWithTheTarget()
        {
            string updater = Path.GetTempFileName();
            string target = Path.GetTempFileName();
            File.WriteAllText(updater, "old");
            File.WriteAllText(target, "new");

            // Expects the updater file to end up with the target's contents and the target file to
            // be gone.
            Assert.True(new RaltalioModel().UpdateRaltalioUpdaterExec(updater, target));

            Assert.Equal("new", File.ReadAllText(updater));
            Assert.False(File.Exists(target));
            File.Delete(updater);
        }
    }

    public class UtilitiesTests
    {
        [Fact]
        public void SnapListPutsMutualIdsOnceThenFollowingOnlyThenFollowerOnly()
        {
            // Id 2 appears twice in each list but is expected once, as mutual; then 1 and 4 in
            // their order as following-only; then 3 as follower-only.
            List<long> followings = new List<long> { 1, 2, 4, 2 };
            List<long> followers = new List<long> { 2, 3, 2 };

            List<SnappedId> snapped = Utilities.SnapList(followings, followers);

            Assert.Equal(new List<SnappedId>
            {
                new SnappedId(2, true, true),
                new SnappedId(1, false, true),
                new SnappedId(4, false, true),
                new SnappedId(3, true, false),
            }, snapped);
        }
    }
}
