/*
 * Holds one signer entry of a PKCS#7 message: issuer, version, digest and digest encryption
 * algorithm identifiers with their parameters, authenticated and unauthenticated attribute sets,
 * and the encrypted digest. The encoded authenticated attributes are built lazily by
 * GetAuthenticatedAttributesPlain and cached in FAuthenticatedAttributesPlain. After
 * AuthenticatedAttributes changes, RecalculateAuthenticatedAttributes must be called, or the old
 * cached bytes keep being returned. The signer owns the two attribute containers and the issuer
 * and frees them in Dispose.
 */
using System;
using System.Runtime.InteropServices;
using SBSymmetricCrypto;
using SBUtils;
using SBPKCS7Utils;
using SBRDN;
using QUABELIO;
using SBASN1Tree;

namespace SBPKCS7
{
    /// <exclude/>
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElPKCS7Signer : IDisposable
    {

        internal int FVersion;

        internal TElPKCS7Issuer FIssuer;

        internal byte[] FDigestAlgorithm;

        internal byte[] FDigestAlgorithmParams;

        internal TElPKCS7Attributes FAuthenticatedAttributes;

        internal TElPKCS7Attributes FUnauthenticatedAttributes;

        internal byte[] FDigestEncryptionAlgorithm;

        internal byte[] FDigestEncryptionAlgorithmParams;

        internal byte[] FEncryptedDigest;

        /// <summary>
        /// Cached encoding of the authenticated attributes; a null or empty array means it has to
        /// be rebuilt.
        /// </summary>
        internal byte[] FAuthenticatedAttributesPlain;

        internal byte[] FContent;

        internal bool FDisposed;


        /// <summary>
        /// Returns the cache when it holds bytes. Otherwise it saves the attributes into an ASN.1
        /// tag and serializes it in two passes. The first SaveToBuffer call, given a zero-length
        /// buffer, yields the needed size in i; the buffer is resized to i and the second call
        /// writes the bytes. The result stays cached until cleared.
        /// </summary>
        protected byte[] GetAuthenticatedAttributesPlain()
        {
            byte[] result;
            if ((FAuthenticatedAttributesPlain?.Length ?? 0) > 0)
            {
                result = FAuthenticatedAttributesPlain;
            }
            else
            {
                TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
                SBPKCS7Utils.__Global.SaveAttributes(Tag, FAuthenticatedAttributes, 0x31);
                int i = 0;
                SBUtils.__Global.SetLength(ref FAuthenticatedAttributesPlain, i);
                Tag.SaveToBuffer(ref FAuthenticatedAttributesPlain, ref i);
                SBUtils.__Global.SetLength(ref FAuthenticatedAttributesPlain, i);
                Tag.SaveToBuffer(ref FAuthenticatedAttributesPlain, ref i);
                result = FAuthenticatedAttributesPlain;
                return result;
            }
            return result;
        }

        public TElPKCS7Signer() : base()
        {
            FAuthenticatedAttributes = new TElPKCS7Attributes();
            FUnauthenticatedAttributes = new TElPKCS7Attributes();
            FIssuer = new TElPKCS7Issuer();
            FDisposed = false;
        }

        public virtual void Dispose()
        {
            // FDisposed makes repeated calls do nothing, so the owned objects are freed once.
            if ( !FDisposed )
            {
                object o = FAuthenticatedAttributes;
                SBUtils.__Global.FreeAndNil(ref o);
                FAuthenticatedAttributes = o as SBPKCS7Utils.TElPKCS7Attributes;
                o = FUnauthenticatedAttributes;
                SBUtils.__Global.FreeAndNil(ref o);
                FUnauthenticatedAttributes = o as SBPKCS7Utils.TElPKCS7Attributes;
                o = FIssuer;
                SBUtils.__Global.FreeAndNil(ref o);
                FIssuer = o as SBPKCS7.TElPKCS7Issuer;
                FDisposed = true;
            }
        }

        /// <summary>
        /// Empties the cache so the current attributes are re-encoded, then re-encodes them at
        /// once.
        /// </summary>
        public void RecalculateAuthenticatedAttributes()
        {
            SBUtils.__Global.SetLength(ref FAuthenticatedAttributesPlain, 0);
            GetAuthenticatedAttributesPlain();
        }

        /// <summary>
        /// Byte arrays are shared by reference rather than cloned, so both signers then point at
        /// the same arrays, including the cached attribute encoding. The attribute sets are copied
        /// by calling Copy on the source sets with this signer's containers as the argument. The
        /// issuer is copied through Assign.
        /// </summary>
        public void Assign(TElPKCS7Signer Source)
        {
            FVersion = Source.FVersion;
            FIssuer.Assign(Source.FIssuer);
            FDigestAlgorithm = Source.FDigestAlgorithm;
            FDigestAlgorithmParams = Source.FDigestAlgorithmParams;
            Source.FAuthenticatedAttributes.Copy(FAuthenticatedAttributes);
            Source.FUnauthenticatedAttributes.Copy(FUnauthenticatedAttributes);
            FDigestEncryptionAlgorithm = Source.FDigestEncryptionAlgorithm;
            FDigestEncryptionAlgorithmParams = Source.FDigestEncryptionAlgorithmParams;
            FEncryptedDigest = Source.FEncryptedDigest;
            FAuthenticatedAttributesPlain = Source.FAuthenticatedAttributesPlain;
        }

        /// <summary>
        /// Version of the PKCS#7 signer.
        /// </summary>
        public int Version
        {
            get { return FVersion; }
            set { FVersion =  value;}
        }

        /// <summary>
        /// Container of DistinguishedName and SerialNumber of the issuer.
        /// </summary>
        public TElPKCS7Issuer Issuer
        {
            get { return FIssuer; }
        }

        /// <summary>
        /// OID of the message-digest algorithm.
        /// </summary>
        public byte[] DigestAlgorithm
        {
            get { return FDigestAlgorithm; }
            set { FDigestAlgorithm =  value;}
        }

        /// <exclude/>
        public byte[] DigestAlgorithmParams
        {
            get { return FDigestAlgorithmParams; }
            set { FDigestAlgorithmParams =  value;}
        }

        /// <summary>
        /// OID of the digest encryption algorithm.
        /// </summary>
        public byte[] DigestEncryptionAlgorithm
        {
            get { return FDigestEncryptionAlgorithm; }
            set { FDigestEncryptionAlgorithm =  value;}
        }

        /// <exclude/>
        public byte[] DigestEncryptionAlgorithmParams
        {
            get { return FDigestEncryptionAlgorithmParams; }
            set { FDigestEncryptionAlgorithmParams =  value;}
        }

        /// <summary>
        /// Authenticated (signed) attributes.
        /// </summary>
        public TElPKCS7Attributes AuthenticatedAttributes
        {
            get { return FAuthenticatedAttributes; }
        }

        /// <summary>
        /// Unauthenticated (unsigned) attributes.
        /// </summary>
        public TElPKCS7Attributes UnauthenticatedAttributes
        {
            get { return FUnauthenticatedAttributes; }
        }

        /// <exclude/>
        public byte[] EncryptedDigest
        {
            get { return FEncryptedDigest; }
            set { FEncryptedDigest =  value;}
        }

        /// <exclude/>
        public byte[] AuthenticatedAttributesPlain
        {
            // Reading this property can encode and cache the attributes as a side effect.
            get { return GetAuthenticatedAttributesPlain(); }
        }

        /// <exclude/>
        public byte[] Content
        {
            get { return FContent; }
        }
    }
}
