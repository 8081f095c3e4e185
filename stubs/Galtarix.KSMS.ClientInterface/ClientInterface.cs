// Stand-in for the KSMS client library Galtarix.KSMS.ClientInterface: the WCF contract of the KSMS
// service, its client proxy and the helper that connects one. Only what FoX.KSMS needs: a proxy it can
// cache and close, and one cheap call its ping can time. Not the maker's library.
using System;
using System.ServiceModel;

namespace Galtarix.KSMS.ClientInterface
{
    [ServiceContract]
    public interface IKSMSQuery
    {
        /// <summary>
        /// Does nothing on the server: one round trip, for measuring a host's answer time.
        /// </summary>
        [OperationContract]
        void Ping();
    }

    public class KSMSQueryProxy : ClientBase<IKSMSQuery>, IKSMSQuery
    {
        public KSMSQueryProxy( System.ServiceModel.Channels.Binding cBinding, EndpointAddress cAddress )
            : base( cBinding, cAddress )
        {
        }

        public void Ping()
        {
            Channel.Ping();
        }
    }

    public static class ConnectionHelper
    {
        /// <summary>
        /// Returns an opened proxy to the KSMS service at net.tcp://host:port/KSMS/instance.
        /// </summary>
        public static KSMSQueryProxy Connect( string sHostname, string sInstanceName, int nPort )
        {
            EndpointAddress cAddress = new EndpointAddress( "net.tcp://" + sHostname + ":" + nPort + "/KSMS/" + sInstanceName );
            KSMSQueryProxy cProxy = new KSMSQueryProxy( new NetTcpBinding( SecurityMode.None ), cAddress );
            try
            {
                cProxy.Open();
            }
            catch( Exception )
            {
                cProxy.Abort();
                throw;
            }
            return cProxy;
        }
    }
}
