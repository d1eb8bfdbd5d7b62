/*
 * Socket event that passes a state code; the handler may set AbortConnect.
 */
using System.Net.Sockets;
using SBConstants;
using SBUtils;
using SBStrUtils;

using SBSocket;

namespace SBSocket
{
    public delegate void TElSocketSecondaryEvent(object Sender, TElSocket Socket, int State, ref bool AbortConnect);
}
