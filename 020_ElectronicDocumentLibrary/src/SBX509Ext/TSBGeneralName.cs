/*
 * Kinds of X.509 general name: eight standard choices numbered 0 to 7, then gnUnknown as 8 and
 * gnPermanentIdentifier as 9. Reordering the members would shift these numeric values.
 */
using SBLDAPTypes;
using QUABELIO;
using SBUtils;
using resourcestrings_x509ext;
using SBDN;
using SBSHA1;
using SBMD;
using SBASN1Tree;
using SBConstants;
using SBPublicKeyAlgorithms;
using SBNameConstraints;
using SBIPAddressConstraint;
using SBNameConstraintsUtils;
using SBIPAddressConstraintUtils;
using SBStrUtils;

using SBX509Ext;

namespace SBX509Ext
{
    public enum TSBGeneralName
    {
        gnRFC822Name,
        gnDNSName,
        gnDirectoryName,
        gnEdiPartyName,
        gnUniformResourceIdentifier,
        gnIPAddress,
        gnRegisteredID,
        gnOtherName,
        gnUnknown,
        gnPermanentIdentifier
    }
}
