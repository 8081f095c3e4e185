// Stand-in for a KSMS server: hosts the KSMS service contract over net.tcp on this machine, at
// net.tcp://localhost:port/KSMS/instance, answering the ping call and nothing else.
// Usage: Galtarix.KSMS.Server.exe port [instance]; it prints "ready" once listening and stops when
// its standard input closes. Not the maker's server.
using System;
using System.ServiceModel;
using Galtarix.KSMS.ClientInterface;

namespace Galtarix.KSMS.Server
{
    [ServiceBehavior( InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple )]
    public class KSMSQueryService : IKSMSQuery
    {
        public void Ping()
        {
        }
    }

    public static class Program
    {
        /// <summary>
        /// Opens the service for one instance name on a loopback port; Close the host to stop it.
        /// </summary>
        public static ServiceHost Open( int nPort, string sInstanceName )
        {
            ServiceHost cHost = new ServiceHost( new KSMSQueryService() );
            cHost.AddServiceEndpoint( typeof( IKSMSQuery ), new NetTcpBinding( SecurityMode.None ),
                                      "net.tcp://localhost:" + nPort + "/KSMS/" + sInstanceName );
            cHost.Open();
            return cHost;
        }

        public static int Main( string[] args )
        {
            if( args.Length < 1 )
            {
                Console.Error.WriteLine( "Usage: Galtarix.KSMS.Server.exe port [instance]" );
                return 2;
            }
            ServiceHost cHost = Open( int.Parse( args[ 0 ] ), args.Length > 1 ? args[ 1 ] : "Default" );
            Console.WriteLine( "ready" );
            while( Console.In.ReadLine() != null )
            {
            }
            cHost.Abort();
            return 0;
        }
    }
}
