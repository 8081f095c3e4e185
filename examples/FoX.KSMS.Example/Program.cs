// Example of FoX.KSMS: two KSMS server stand-ins on loopback ports and one port where nothing
// listens, the fastest live host per mode, fail-over, and a database context string.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using FoX.KSMS;

namespace FoX.KSMS.Example
{
    static class Program
    {
        /// <summary>
        /// Binding a listener to port 0 lets the system pick a free loopback port. The listener is
        /// stopped at once so a server can take that port, and the third port never gets a server.
        /// </summary>
        static int FreePort()
        {
            TcpListener cListener = new TcpListener( IPAddress.Loopback, 0 );
            cListener.Start();
            int nPort = ( ( IPEndPoint ) cListener.LocalEndpoint ).Port;
            cListener.Stop();
            return nPort;
        }

        static Process StartServer( int nPort, string sInstance )
        {
            string sExe = Path.Combine( AppDomain.CurrentDomain.BaseDirectory, "Galtarix.KSMS.Server.exe" );
            bool bMono = Type.GetType( "Mono.Runtime" ) != null;
            ProcessStartInfo cInfo = new ProcessStartInfo( bMono ? "mono" : sExe,
                ( bMono ? "\"" + sExe + "\" " : "" ) + nPort + " " + sInstance );
            cInfo.UseShellExecute = false;
            cInfo.RedirectStandardInput = true;
            cInfo.RedirectStandardOutput = true;
            Process cServer = Process.Start( cInfo );
            if( cServer.StandardOutput.ReadLine() != "ready" )
            {
                throw new Exception( "The KSMS server stand-in on port " + nPort + " did not start." );
            }
            return cServer;
        }

        /// <summary>
        /// The mode is a Flags value, so host First prints as "eExecMode_KV, eExecMode_KP"; a ping
        /// of -1 is what PingThread leaves on a host that did not answer.
        /// </summary>
        static string Describe( Host cHost )
        {
            return cHost.GetHostname() + ":" + cHost.GetPort() + "/" + cHost.GetInstanceName() +
                   " (" + cHost.GetDBExecutionMode() + "), ping " + cHost.GetPing() + " ms";
        }

        static int Main()
        {
            int nPort1 = FreePort(), nPort2 = FreePort(), nDeadPort = FreePort();
            List<Process> plServers = new List<Process>();
            try
            {
                plServers.Add( StartServer( nPort1, "First" ) );
                plServers.Add( StartServer( nPort2, "Second" ) );

                Hosts cHosts = new Hosts();
                // Modes are bit sets: KV is offered by all three hosts, KP only by First, and KC
                // only by the port with no server behind it.
                cHosts.AddHost( "localhost", nPort1, eDBExecutionMode.eExecMode_KV | eDBExecutionMode.eExecMode_KP, "First" );
                cHosts.AddHost( "localhost", nPort2, eDBExecutionMode.eExecMode_KV, "Second" );
                cHosts.AddHost( "localhost", nDeadPort, eDBExecutionMode.eExecMode_KV | eDBExecutionMode.eExecMode_KC, "Nobody" );

                Host cHost = cHosts.GetHost( eDBExecutionMode.eExecMode_KV );
                Console.WriteLine( "GetHost(KV) chose      " + Describe( cHost ) );
                for( int n = 0; n < cHosts.GetHostCount(); ++n )
                {
                    Console.WriteLine( "  host " + n + ": " + Describe( cHosts.GetHost( n ) ) );
                }

                // Reports the chosen host as failed with no exception, as the loop below does with
                // the exception it caught, so the next GetHost(KV) shows the choice after a
                // failure.
                cHosts.TryFailed( cHost, null );
                cHost = cHosts.GetHost( eDBExecutionMode.eExecMode_KV );
                Console.WriteLine( "after TryFailed, chose " + Describe( cHost ) );

                // The caller's fail-over loop for KC, which only the port without a server serves.
                Exception cError = null;
                while( cHosts.CanTry( eDBExecutionMode.eExecMode_KC, ref cError ) )
                {
                    cHost = cHosts.GetHost( eDBExecutionMode.eExecMode_KC );
                    try
                    {
                        // GetProxy and Ping both sit in the try, so an exception from either is
                        // reported to TryFailed and kept in cError for the line after the loop.
                        cHost.GetProxy().Ping();
                        Console.WriteLine( "KC answered from " + Describe( cHost ) );
                        break;
                    }
                    catch( Exception e )
                    {
                        Console.WriteLine( "KC call to port " + cHost.GetPort() + " failed: " + e.GetType().Name );
                        cError = e;
                        cHosts.TryFailed( cHost, e );
                    }
                }
                Console.WriteLine( "CanTry(KC) = " + cHosts.CanTry( eDBExecutionMode.eExecMode_KC ) + ": " +
                                   cError.Message + " [" + cError.Data[ "KSMS_eExceptionType" ] + "]" );

                // TryFailed above may have demoted the only KP host: revive all hosts first.
                cHosts.ResetAll();
                string sContext = cHosts.GetHost( eDBExecutionMode.eExecMode_KP ).GetContext( "Invoices" );
                Console.WriteLine( "GetContext(\"Invoices\") on the KP host = " + sContext +
                                   ", database " + Host.GetDatabasenameFromContext( sContext ) );
                return 0;
            }
            finally
            {
                // Runs on success and on failure alike: closing a server's standard input ends its
                // read loop so it shuts down by itself, and only one still running after five
                // seconds is killed.
                foreach( Process cServer in plServers )
                {
                    cServer.StandardInput.Close();
                    if( !cServer.WaitForExit( 5000 ) )
                    {
                        cServer.Kill();
                    }
                }
            }
        }
    }
}
