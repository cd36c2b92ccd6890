/*
 * Integration tests for the Raltalio service host. HostFixture starts the real service once for
 * each test class by invoking ServiceBase's protected OnStart through reflection. It reads the
 * private serviceHost field to find each contract's configured endpoint and builds WCF client
 * channels from it. Its Dispose stops the service through OnStop. RaltalioServiceHostTests calls
 * IsOnline and UpdateExec over those channels. TwitterErrorHandlerTests calls
 * TwitterErrorHandler.Handle directly and needs no host.
 */
using System;
using System.IO;
using System.Reflection;
using System.ServiceModel;
using System.ServiceProcess;
using System.Threading;
using RaltalioServiceHostConsole;
using Xunit;

namespace RaltalioService.Tests
{
    /// <summary>
    /// Starts the service as the service manager does, through RaltalioServiceHost.OnStart, with
    /// the host's App.config, and stops it through OnStop.
    /// </summary>
    public class HostFixture : IDisposable
    {
        public readonly RaltalioServiceHost Host = new RaltalioServiceHost();

        public HostFixture()
        {
            // Another test run (the model's) may hold the host's address for a moment: wait for it.
            for (int attempt = 1; ; attempt++)
            {
                // Reflection wraps OnStart's exception in a TargetInvocationException. The filter
                // catches the first 29 failures, each followed by a one-second sleep and a retry.
                // The thirtieth failure propagates, so the fixture gives up after about half a
                // minute.
                try { Call("OnStart", new object[] { new string[0] }); return; }
                catch (TargetInvocationException) when (attempt < 30) { Thread.Sleep(1000); }
            }
        }

        public T Channel<T>()
        {
            // serviceHost is private and is only set by OnStart, so channels can be built only
            // after the constructor has started the host.
            var serviceHost = (ServiceHost)typeof(RaltalioServiceHost).GetField("serviceHost", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(Host);
            // Find matches the endpoint by contract type; with no endpoint configured for T it
            // returns null and the next line throws.
            var endpoint = serviceHost.Description.Endpoints.Find(typeof(T));
            return new ChannelFactory<T>(endpoint.Binding, endpoint.Address).CreateChannel();
        }

        public void Dispose()
        {
            Call("OnStop", new object[0]);
        }

        private void Call(string name, object[] args)
        {
            // OnStart and OnStop are protected members declared on ServiceBase, so they are looked
            // up there; invoking them on Host runs RaltalioServiceHost's overrides.
            typeof(ServiceBase).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(Host, args);
        }
    }

    public class RaltalioServiceHostTests : IClassFixture<HostFixture>
    {
        private readonly HostFixture fixture;

        public RaltalioServiceHostTests(HostFixture fixture)
        {
            this.fixture = fixture;
        }

        [Fact]
        public void IsOnlineAnswersTrueOverHttp()
        {
            Assert.True(fixture.Channel<ITwitterService>().IsOnline());
        }

        [Fact]
        public void UpdateExecReplacesTheUpdaterWithTheTarget()
        {
            string updater = Path.GetTempFileName();
            string target = Path.GetTempFileName();
            File.WriteAllText(updater, "old");
            File.WriteAllText(target, "new");

            // On success the updater file takes the target's content and the target file is
            // removed, as the asserts below check.
            Assert.True(fixture.Channel<IRaltalioUpdateService>().UpdateExec(updater, target));

            Assert.Equal("new", File.ReadAllText(updater));
            Assert.False(File.Exists(target));
            File.Delete(updater);
        }

        [Fact]
        public void UpdateExecAnswersFalseWhenTheUpdaterIsMissing()
        {
            string target = Path.GetTempFileName();
            // A fresh GUID name under the temp folder gives a path that does not exist.
            string missing = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());

            Assert.False(fixture.Channel<IRaltalioUpdateService>().UpdateExec(missing, target));

            Assert.True(File.Exists(target));
            File.Delete(target);
        }
    }

    public class TwitterErrorHandlerTests
    {
        [Fact]
        public void HandleJoinsTheMessageWithWhatTheErrorHashHolds()
        {
            string unauthorized = "The remote server returned an error: (401) Unauthorized.";
            var hash = new TLiB.TwitterException.TwitterErrorHash { request = "/1/x.xml", error = "Invalid / expired Token" };
            // When the hash holds an error, Handle returns that error lowercased, and the message
            // text is dropped.
            Assert.Equal("invalid / expired token", TwitterErrorHandler.Handle(new TLiB.TwitterException(unauthorized, hash)).Message);

            hash.error = null;
            // With no error in the hash, the result is the message, a newline, the request and a
            // trailing newline.
            Assert.Equal(unauthorized + Environment.NewLine + "/1/x.xml" + Environment.NewLine,
                TwitterErrorHandler.Handle(new TLiB.TwitterException(unauthorized, hash)).Message);

            Assert.Equal("The operation has timed out", TwitterErrorHandler.Handle(new TLiB.TwitterException("The operation has timed out")).Message);
        }
    }
}
