// Stand-in for the SBBase64 unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBBase64
{
    using global::SBX509Ext;
    public partial class TElAlternativeNameExtension : SBX509Ext.TElCustomExtension
    {
        public TElAlternativeNameExtension() { }
        public TElAlternativeNameExtension(dynamic a0) { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElBasicConstraintsExtension : SBX509Ext.TElCustomExtension
    {
        public TElBasicConstraintsExtension() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElCRLDistributionPointsExtension : SBX509Ext.TElCustomExtension
    {
        public TElCRLDistributionPointsExtension() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElCommonName : SBX509Ext.TElCustomExtension
    {
        public TElCommonName() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElExtendedKeyUsageExtension : SBX509Ext.TElCustomExtension
    {
        public TElExtendedKeyUsageExtension() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElNameConstraintsExtension : SBX509Ext.TElCustomExtension
    {
        public TElNameConstraintsExtension() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElNetscapeBaseURL : SBX509Ext.TElCustomExtension
    {
        public TElNetscapeBaseURL() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElNetscapeCARevokeURL : SBX509Ext.TElCustomExtension
    {
        public TElNetscapeCARevokeURL() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElNetscapeComment : SBX509Ext.TElCustomExtension
    {
        public TElNetscapeComment() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElSubjectKeyIdentifierExtension : SBX509Ext.TElCustomExtension
    {
        public TElSubjectKeyIdentifierExtension() { }
        public dynamic KeyIdentifier;
        public dynamic Clear() { throw Rechazo(); }
    }
}
