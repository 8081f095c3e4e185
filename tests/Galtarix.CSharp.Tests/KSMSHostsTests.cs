/*
 * Drives a Hosts list through its public calls: each test adds entries by hostname, port,
 * execution mode and instance name, then asks for a host or proxy by mode or by index, or runs the
 * CanTry, GetHost, TryFailed loop until CanTry returns false. Live entries point at KSMS servers
 * opened in this process by StartServer, which records each ServiceHost so Dispose aborts it after
 * the test; entries on a port from FreePort alone get no server and fail to connect. Expected
 * failures are checked through the tags Hosts puts in Exception.Data under "KSMS_eExceptionType"
 * and "KSMS_hostname".
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using FoX.KSMS;
using Xunit;

namespace Galtarix.CSharp.Tests
{
    /// <summary>
    /// FoX.KSMS.Hosts as a caller uses it, against KSMS server stand-ins opened in this process on
    /// free loopback ports, and ports where nothing listens.
    /// </summary>
    public class KSMSHostsTests : IDisposable
    {
        /// <summary>
        /// Short names for the two execution modes; a host can be added with both combined by
        /// bitwise OR.
        /// </summary>
        private const eDBExecutionMode KV = eDBExecutionMode.eExecMode_KV;
        private const eDBExecutionMode KC = eDBExecutionMode.eExecMode_KC;
        /// <summary>
        /// Every server this test instance opened, kept so Dispose can shut each one down.
        /// </summary>
        private readonly List<ServiceHost> m_plServers = new List<ServiceHost>();

        /// <summary>
        /// Binding to port 0 lets the operating system pick an unused loopback port; after Stop
        /// nothing in this process listens on it, so it can serve as a port that refuses
        /// connections.
        /// </summary>
        private static int FreePort()
        {
            TcpListener cListener = new TcpListener( IPAddress.Loopback, 0 );
            cListener.Start();
            int nPort = ( ( IPEndPoint ) cListener.LocalEndpoint ).Port;
            cListener.Stop();
            return nPort;
        }

        private int StartServer( string sInstance )
        {
            int nPort = FreePort();
            // The instance name given here is the one the test later passes to AddHost for this
            // port.
            m_plServers.Add( Galtarix.KSMS.Server.Program.Open( nPort, sInstance ) );
            return nPort;
        }

        public void Dispose()
        {
            foreach( ServiceHost cServer in m_plServers )
            {
                // Abort closes each host at once, without waiting for open channels to finish.
                cServer.Abort();
            }
        }

        [Fact]
        public void GetProxyChoosesTheLiveServerOverADeadPort()
        {
            int nLivePort = StartServer( "Live" );
            Hosts cHosts = new Hosts();
            cHosts.AddHost( "localhost", FreePort(), KV, "Dead" );
            cHosts.AddHost( "localhost", nLivePort, KV, "Live" );

            var cProxy = cHosts.GetProxy( KV );
            Assert.Equal( nLivePort, cProxy.Endpoint.Address.Uri.Port );
            cProxy.Ping();
            // The live server was added second, so index 1 is the host GetHost picks for KV.
            Assert.Same( cHosts.GetHost( 1 ), cHosts.GetHost( KV ) );
            Assert.True( cHosts.GetHost( 1 ).GetPing() >= 0 );
            // The dead port stays unmeasured, ranked last, but is not marked dead.
            Assert.Equal( -1, cHosts.GetHost( 0 ).GetPing() );
            Assert.False( cHosts.GetHost( 0 ).IsDead() );
            // The chosen host's proxy is cached while open.
            Assert.Same( cProxy, cHosts.GetProxy() );
            cHosts.ResetAll();
        }

        [Fact]
        public void GetHostThrowsTaggedWhenNoLiveHostOfTheModeIsLeft()
        {
            Hosts cHosts = new Hosts();
            cHosts.AddHost( "localhost", StartServer( "Default" ), KV, "Default" );

            // No host serves KC, so asking for that mode throws a plain Exception tagged
            // eUnknownFailed.
            Exception e = Assert.Throws<Exception>( () => cHosts.GetHost( KC ) );
            Assert.Equal( eExceptionType.eUnknownFailed, e.Data[ "KSMS_eExceptionType" ] );

            // Failing the only KV host, with no error to tag, leaves no live KV host, so
            // GetProxy(KV) throws the same way.
            cHosts.TryFailed( cHosts.GetHost( KV ), null );
            e = Assert.Throws<Exception>( () => cHosts.GetProxy( KV ) );
            Assert.Equal( eExceptionType.eUnknownFailed, e.Data[ "KSMS_eExceptionType" ] );

            // Reset on index 0 makes that host usable again, and a proxy is handed out.
            cHosts.Reset( 0 );
            Assert.NotNull( cHosts.GetProxy( KV ) );
            cHosts.ResetAll();
        }

        [Fact]
        public void FailOverLoopTriesEachHostOnceThenReportsNoHost()
        {
            Hosts cHosts = new Hosts();
            cHosts.AddHost( "localhost", FreePort(), KV, "Default" );
            // Neither port has a listener; the second host serves both modes and is still tried
            // for KV.
            cHosts.AddHost( "localhost", FreePort(), KV | KC, "Default" );
            List<int> plTried = new List<int>();

            Exception cError = null;
            // CanTry stays true while a KV host is untried; once all have failed it returns false
            // and puts its own error into cError.
            while( cHosts.CanTry( KV, ref cError ) )
            {
                Host cHost = cHosts.GetHost( KV );
                plTried.Add( cHost.GetPort() );
                try
                {
                    cHost.GetProxy().Ping();
                }
                catch( Exception e )
                {
                    cError = e;
                    // TryFailed marks the host dead and tags the connection error with the host's
                    // name.
                    cHosts.TryFailed( cHost, e );
                    Assert.Equal( "localhost", e.Data[ "KSMS_hostname" ] );
                    Assert.True( cHost.IsDead() );
                }
            }

            // The order of tries is Hosts' choice, so both lists are sorted and compared as sets
            // of ports.
            plTried.Sort();
            List<int> plPorts = new List<int> { cHosts.GetHost( 0 ).GetPort(), cHosts.GetHost( 1 ).GetPort() };
            plPorts.Sort();
            Assert.Equal( plPorts, plTried );
            Assert.Equal( "Internal: No hosts available in the current application mode", cError.Message );
            Assert.Equal( eExceptionType.eUnknownFailed, cError.Data[ "KSMS_eExceptionType" ] );
            // The only KC host is already dead, so KC has nothing left to try either.
            Assert.False( cHosts.CanTry( KC ) );
        }

        [Fact]
        public void FailOverPassesAServerFaultOnTaggedWithItsHost()
        {
            Hosts cHosts = new Hosts();
            cHosts.AddHost( "localhost", StartServer( "Default" ), KV, "Default" );

            Exception cError = null;
            Assert.True( cHosts.CanTry( KV, ref cError ) );
            Host cHost = cHosts.GetHost( KV );
            cHost.GetProxy().Ping();
            // The query on the chosen server ends in a SOAP fault.
            cError = new FaultException( "query refused" );
            Exception cFault = cError;
            // The fault from the server is reported on the host the query ran on.
            cHosts.TryFailed( cHost, cError );

            // Unlike a connection failure, a fault leaves cError as the same object, now tagged as
            // an RPC fault with its hostname.
            Assert.False( cHosts.CanTry( KV, ref cError ) );
            Assert.Same( cFault, cError );
            Assert.Equal( eExceptionType.eFaultExceptionDuringRPC, cError.Data[ "KSMS_eExceptionType" ] );
            Assert.Equal( "localhost", cError.Data[ "KSMS_hostname" ] );

            Exception cNoHosts = null;
            // A Hosts with no entries refuses at once with its own message.
            Assert.False( new Hosts().CanTry( KV, ref cNoHosts ) );
            Assert.Equal( "No hosts defined", cNoHosts.Message );
        }

        [Fact]
        public void MoveHostPlacesTheHostAtTheIndexAfterRemoval()
        {
            Hosts cHosts = new Hosts();
            cHosts.AddHost( "a", 1, KV, "Default" );
            cHosts.AddHost( "b", 2, KV, "Default" );
            cHosts.AddHost( "c", 3, KV, "Default" );

            // The host is removed first, then inserted at the index: taking a from abc leaves bc,
            // and inserting at 2 gives bca; moving index 2 to 0 turns bca back into abc.
            cHosts.MoveHost( 0, 2 );
            Assert.Equal( "bca", cHosts.GetHost( 0 ).GetHostname() + cHosts.GetHost( 1 ).GetHostname() + cHosts.GetHost( 2 ).GetHostname() );
            cHosts.MoveHost( 2, 0 );
            Assert.Equal( "abc", cHosts.GetHost( 0 ).GetHostname() + cHosts.GetHost( 1 ).GetHostname() + cHosts.GetHost( 2 ).GetHostname() );
        }

        [Fact]
        public void ContextNamesTheChosenHostAndGivesBackTheDatabase()
        {
            int nPort = StartServer( "Main" );
            Hosts cHosts = new Hosts();
            cHosts.AddHost( "localhost", nPort, KV, "Main" );

            // The context joins hostname, port, instance and database with semicolons, e.g. port
            // 5000 gives "localhost;5000;Main;Invoices", and the database name is read back from
            // its last field.
            string sContext = cHosts.GetHost( KV ).GetContext( "Invoices" );
            Assert.Equal( "localhost;" + nPort + ";Main;Invoices", sContext );
            Assert.Equal( "Invoices", Host.GetDatabasenameFromContext( sContext ) );
            cHosts.ResetAll();
        }
    }
}
