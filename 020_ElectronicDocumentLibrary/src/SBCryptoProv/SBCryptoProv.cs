/*
 * Event signature that passes a crypto provider object to the handler.
 */
using SBUtils;
using SBSymmetricCrypto;
using SBPublicKeyCrypto;

using SBCryptoProv;

namespace SBCryptoProv
{
    public delegate void TSBCryptoProviderObjectEvent(object Sender, object Obj);

}
