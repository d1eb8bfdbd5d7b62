/*
 * Shared constants for the socket layer: socket states and types, SOCKS versions, authentication
 * modes, error codes, Winsock codes, buffer size, multicast option numbers and error messages.
 * LastNetError is the only member that can change, and every user of the class shares it.
 */
namespace SBSocket
{
    using System.Runtime.InteropServices;

    [StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
    public class __Global
    {
        internal static int LastNetError = 0;
        public const int issNotASocket = 0;
        public const int issInitializing = 1;
        public const int issInitialized = 2;
        public const int issBound = 3;
        public const int issConnected = 4;
        public const int issListening = 5;
        public const int issConnecting = 6;
        public const int istStream = 0;
        public const int istDatagram = 1;
        public const int elSocks4 = 0;
        public const int elSocks5 = 1;
        public const int saNoAuthentication = 0;
        public const int saUsercode = 1;
        public const int wtaNoAuthentication = 0;
        public const int wtaRequiresAuthentication = 1;
        /// <summary>
        /// Library socket error codes are the facility 0x17000 plus the protocol flag 0x800 plus a
        /// small index. For example, 0x17000 + 0x800 + 1 = 0x17801 for a failed Winsock start.
        /// </summary>
        public const int ERROR_FACILITY_SOCKET = 0x17000;
        public const int ERROR_SOCKET_PROTOCOL_ERROR_FLAG = 0x800;
        public const int SB_SOCKET_ERROR_WINSOCK_INIT_FAILED = 0x17801;
        public const int SB_SOCKET_ERROR_WRONG_SOCKET_STATE = 0x17802;
        public const int SB_SOCKET_ERROR_NOT_A_SOCKET = 0x17803;
        public const int SB_SOCKET_ERROR_INVALID_ADDRESS = 0x17804;
        public const int SB_SOCKET_ERROR_ACCEPT_FAILED = 0x17805;
        public const int SOCKET_ERROR = -1;
        public const object INVALID_SOCKET = null;
        /// <summary>
        /// Winsock error codes written in hex, e.g. 0x274c is decimal 10060.
        /// </summary>
        public const int WSAETIMEDOUT = 0x274c;
        public const int WSAEWOULDBLOCK = 0x2733;
        public const int WSAEISCONN = 0x2748;
        public const int WSAEINPROGRESS = 0x2734;
        /// <summary>
        /// 0x4000 is 16384 bytes.
        /// </summary>
        internal const int DEF_BUFFER_SIZE = 0x4000;
        internal const int SD_RECEIVE = 0;
        internal const int SD_SEND = 1;
        internal const int SD_BOTH = 2;
        internal const int IP_MULTICAST_IF = 9;
        internal const int IP_MULTICAST_TTL = 10;
        internal const int IP_MULTICAST_LOOP = 11;
        internal const int IP_ADD_MEMBERSHIP = 12;
        internal const int IP_DROP_MEMBERSHIP = 13;
        /// <summary>
        /// Each message matches the SB_SOCKET_ERROR code of the same name, e.g. sAcceptFailed goes
        /// with SB_SOCKET_ERROR_ACCEPT_FAILED.
        /// </summary>
        internal const string sWinsockInitFailed = "Winsock initialization failed";
        internal const string sWrongSocketState = "Wrong socket state";
        internal const string sNotASocket = "Not a socket";
        internal const string sInvalidAddress = "Invalid address";
        internal const string sAcceptFailed = "Accept failed";
    }
}
