/*
 * Event that turns a timestamp request stream into a reply stream, with Succeeded reporting the
 * outcome by reference.
 */
using SBTSPCommon;
using QUABELIO;
using SBUtils;
using SBPublicKeyCrypto;
using SBX509Ext;
using SBX509;
using SBCustomCertStorage;
using SBASN1Tree;
using SBRandom;
using SBMath;
using ElmanovMLTNET;
using SBStrUtils;

using SBTSPClient;

namespace SBTSPClient
{
    public delegate void TSBTimestampNeededEvent(object Sender, System.IO.Stream RequestStream, System.IO.Stream ReplyStream, ref bool Succeeded);
}
