/*
 * Holds the parts of an authenticated-data message: version, originator certificates, MAC and
 * digest algorithm identifiers with their parameters, content type, content, attribute sets, the
 * MAC value and a list of recipients. Content is kept as an ordered list of data sources. Reading
 * it joins the parts into one buffer, while setting it replaces them with a single part. The DER
 * form of the authenticated attributes is built on first read and cached, and it is rebuilt only
 * after RecalculateAuthenticatedAttributes empties the cache. Dispose frees the owned lists,
 * attribute sets and certificate storage once, and a guard flag makes later calls do nothing.
 */
namespace SBPKCS7
{
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
    public class TElPKCS7AuthenticatedData : System.IDisposable
    {
        internal int FVersion;

        internal SBCustomCertStorage.TElCustomCertStorage FOriginatorCerts;

        internal byte[] FMacAlgorithm;

        internal byte[] FMacAlgorithmParams;

        internal byte[] FDigestAlgorithm;

        internal byte[] FDigestAlgorithmParams;

        internal byte[] FContentType;

        /// <summary>
        /// Holds TElASN1DataSource items in content order; GetContent joins them in this order.
        /// </summary>
        internal System.Collections.ArrayList FContentParts;

        internal SBPKCS7Utils.TElPKCS7Attributes FAuthenticatedAttributes;

        internal SBPKCS7Utils.TElPKCS7Attributes FUnauthenticatedAttributes;

        internal byte[] FMac;

        /// <summary>
        /// Holds TElPKCS7Recipient items; the index of an item is its position in this list.
        /// </summary>
        internal System.Collections.ArrayList FRecipientList;

        /// <summary>
        /// Cache of the encoded authenticated attributes; null or zero length means the next read
        /// rebuilds it.
        /// </summary>
        internal byte[] FAuthenticatedAttributesPlain;

        internal bool FDisposed;

        /// <summary>
        /// An index out of range returns null instead of throwing.
        /// </summary>
        internal TElPKCS7Recipient GetRecipient(int Index)
        {
            TElPKCS7Recipient result;
            if (Index >= 0 && Index < this.FRecipientList.Count)
            {
                result = (this.FRecipientList[Index] as TElPKCS7Recipient);
            }
            else
            {
                result = null;
            }
            return result;
        }

        internal int GetRecipientCount()
        {
            return this.FRecipientList.Count;
        }

        /// <summary>
        /// A non-empty cache is returned as is, so attributes added after the first read do not
        /// appear until the cache is cleared.
        /// </summary>
        internal byte[] GetAuthenticatedAttributesPlain()
        {
            byte[] plainAttributes = this.FAuthenticatedAttributesPlain;
            int lengthOfBuffer;
            if (plainAttributes != null)
            {
                lengthOfBuffer = plainAttributes.Length;
            }
            else
            {
                lengthOfBuffer = 0;
            }
            byte[] result;
            if (lengthOfBuffer > 0)
            {
                result = this.FAuthenticatedAttributesPlain;
            }
            else
            {
                SBASN1Tree.TElASN1ConstrainedTag element = new SBASN1Tree.TElASN1ConstrainedTag();
                SBPKCS7Utils.__Global.SaveAttributes(element, this.FAuthenticatedAttributes, 49);
                int num = 0;
                // The first SaveToBuffer call gets an empty buffer, and num receives the size to
                // allocate; the second call writes into the buffer resized to that size.
                SBUtils.__Global.SetLength(ref this.FAuthenticatedAttributesPlain, num);
                element.SaveToBuffer(ref this.FAuthenticatedAttributesPlain, ref num);
                SBUtils.__Global.SetLength(ref this.FAuthenticatedAttributesPlain, num);
                element.SaveToBuffer(ref this.FAuthenticatedAttributesPlain, ref num);
                result = this.FAuthenticatedAttributesPlain;
            }
            return result;
        }

        /// <summary>
        /// The source is cloned into a new object, so later changes to the caller's DataSource do
        /// not alter the stored part; the return value is the new part's index.
        /// </summary>
        internal int AddContentPart(SBASN1Tree.TElASN1DataSource DataSource)
        {
            SBASN1Tree.TElASN1DataSource element = new SBASN1Tree.TElASN1DataSource();
            DataSource.Clone(element);
            return this.FContentParts.Add(element);
        }

        internal int AddContentPart(byte[] Value)
        {
            SBASN1Tree.TElASN1DataSource element = new SBASN1Tree.TElASN1DataSource();
            element.Init(Value);
            return this.FContentParts.Add(element);
        }

        /// <summary>
        /// Only the Size bytes from StartIndex form the part, as Init is given that range.
        /// </summary>
        internal int AddContentPart(byte[] Buffer, int StartIndex, int Size)
        {
            SBASN1Tree.TElASN1DataSource element = new SBASN1Tree.TElASN1DataSource();
            element.Init(Buffer, StartIndex, Size);
            return this.FContentParts.Add(element);
        }

        internal void ClearContentParts()
        {
            this.FContentParts.Clear();
        }

        /// <summary>
        /// Unlike GetRecipient, an index out of range makes the ArrayList indexer throw.
        /// </summary>
        internal SBASN1Tree.TElASN1DataSource GetContentPart(int Index)
        {
            return this.FContentParts[Index] as SBASN1Tree.TElASN1DataSource;
        }

        internal int GetContentPartCount()
        {
            return this.FContentParts.Count;
        }

        /// <summary>
        /// The parts are joined in order into a new buffer on every call; with no parts the loop is
        /// skipped and EmptyBuffer is returned.
        /// </summary>
        internal byte[] GetContent()
        {
            byte[] emptyBuffer = SBUtils.__Global.EmptyBuffer;
            int num = this.ContentPartCount-1;
            int i = 0;

            // With 3 parts num starts at 2 and becomes 3 after the increment, so the loop runs for
            // i = 0, 1, 2 and stops when i reaches 3.
            if (i <= num)
            {
                num++;
                do
                {
                    emptyBuffer = (byte[])((SBUtils.TBufferTypeConst)emptyBuffer + this.get_ContentParts(i).ToBuffer());
                    i++;
                }
                while (i != num);
            }
            return emptyBuffer;
        }

        /// <summary>
        /// After this call there is exactly one content part, holding Value.
        /// </summary>
        internal void SetContent(byte[] Value)
        {
            this.ClearContentParts();
            this.AddContentPart(Value);
        }

        /// <summary>
        /// An empty source is added when there are no parts, so the caller always gets part 0 and
        /// can fill it in place.
        /// </summary>
        internal SBASN1Tree.TElASN1DataSource GetDataSource()
        {
            if (this.GetContentPartCount() == 0)
            {
                this.FContentParts.Add(new SBASN1Tree.TElASN1DataSource());
            }
            return this.GetContentPart(0);
        }

        /// <summary>
        /// The MAC, digest, content type and MAC value buffers stay null until they are set.
        /// </summary>
        public TElPKCS7AuthenticatedData()
        {
            this.FRecipientList = new System.Collections.ArrayList();
            this.FAuthenticatedAttributes = new SBPKCS7Utils.TElPKCS7Attributes();
            this.FUnauthenticatedAttributes = new SBPKCS7Utils.TElPKCS7Attributes();
            this.FOriginatorCerts = new SBCustomCertStorage.TElMemoryCertStorage(null);
            this.FContentParts = new System.Collections.ArrayList();
            this.FVersion = 0;
            this.FDisposed = false;
        }

        /// <summary>
        /// The FDisposed flag makes a second call do nothing.
        /// </summary>
        public virtual void Dispose()
        {
            if (!this.FDisposed)
            {
                this.FRecipientList.Clear();
                this.ClearContentParts();
                // FreeAndNil takes a ref object, so each field passes through an object local and
                // the result is cast back into the field.
                object contentParts = this.FContentParts;
                SBUtils.__Global.FreeAndNil(ref contentParts);
                this.FContentParts = (contentParts as System.Collections.ArrayList);
                object recipientList = this.FRecipientList;
                SBUtils.__Global.FreeAndNil(ref recipientList);
                this.FRecipientList = (recipientList as System.Collections.ArrayList);
                object authenticatedAttributes = this.FAuthenticatedAttributes;
                SBUtils.__Global.FreeAndNil(ref authenticatedAttributes);
                this.FAuthenticatedAttributes = (authenticatedAttributes as SBPKCS7Utils.TElPKCS7Attributes);
                object unauthenticatedAttributes = this.FUnauthenticatedAttributes;
                SBUtils.__Global.FreeAndNil(ref unauthenticatedAttributes);
                this.FUnauthenticatedAttributes = (unauthenticatedAttributes as SBPKCS7Utils.TElPKCS7Attributes);
                object originatorCerts = this.FOriginatorCerts;
                SBUtils.__Global.FreeAndNil(ref originatorCerts);
                this.FOriginatorCerts = (originatorCerts as SBCustomCertStorage.TElCustomCertStorage);
                this.FDisposed = true;
            }
        }

        /// <summary>
        /// Adds an empty recipient and returns its index, which the Recipients indexer then uses to
        /// reach it.
        /// </summary>
        public int AddRecipient()
        {
            return this.FRecipientList.Add(new TElPKCS7Recipient());
        }

        /// <summary>
        /// Returns false for an index out of range; a removal shifts later recipients down by one.
        /// </summary>
        public bool RemoveRecipient(int Index)
        {
            bool result;
            if (Index >= 0 && Index < this.FRecipientList.Count)
            {
                this.FRecipientList.RemoveAt(Index);
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Emptying the cache forces the getter to encode FAuthenticatedAttributes again and store
        /// the result.
        /// </summary>
        public void RecalculateAuthenticatedAttributes()
        {
            SBUtils.__Global.SetLength(ref this.FAuthenticatedAttributesPlain, 0);
            this.GetAuthenticatedAttributesPlain();
        }

        public int Version
        {
            get
            {
                return this.FVersion;
            }
            set
            {
                this.FVersion = value;
            }
        }

        public SBCustomCertStorage.TElCustomCertStorage OriginatorCerts
        {
            get
            {
                return this.FOriginatorCerts;
            }
        }

        /// <summary>
        /// The IndexerName attribute exposes this indexer as Recipients to languages that see
        /// indexers as named properties.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Recipients")]
        public TElPKCS7Recipient this[int Index]
        {
            get
            {
                return this.GetRecipient(Index);
            }
        }

        public int RecipientCount
        {
            get
            {
                return this.GetRecipientCount();
            }
        }

        public byte[] MacAlgorithm
        {
            get
            {
                return this.FMacAlgorithm;
            }
            set
            {
                this.FMacAlgorithm = value;
            }
        }

        public byte[] DigestAlgorithm
        {
            get
            {
                return this.FDigestAlgorithm;
            }
            set
            {
                this.FDigestAlgorithm = value;
            }
        }

        public byte[] ContentType
        {
            get
            {
                return this.FContentType;
            }
            set
            {
                this.FContentType = value;
            }
        }

        /// <summary>
        /// Every read joins all parts into a new array, and every write drops all existing parts.
        /// </summary>
        public byte[] Content
        {
            get
            {
                return this.GetContent();
            }
            set
            {
                this.SetContent(value);
            }
        }

        public SBPKCS7Utils.TElPKCS7Attributes AuthenticatedAttributes
        {
            get
            {
                return this.FAuthenticatedAttributes;
            }
        }

        public SBPKCS7Utils.TElPKCS7Attributes UnauthenticatedAttributes
        {
            get
            {
                return this.FUnauthenticatedAttributes;
            }
        }

        public byte[] Mac
        {
            get
            {
                return this.FMac;
            }
            set
            {
                this.FMac = value;
            }
        }

        /// <summary>
        /// The getter builds and caches the encoding on first use and does not rebuild it after the
        /// attributes change.
        /// </summary>
        public byte[] AuthenticatedAttributesPlain
        {
            get
            {
                return this.GetAuthenticatedAttributesPlain();
            }
        }

        /// <summary>
        /// GetContent reads parts through this method; it throws, like GetContentPart, for an index
        /// out of range.
        /// </summary>
        [System.Runtime.CompilerServices.SpecialName]
        public SBASN1Tree.TElASN1DataSource get_ContentParts(int Index)
        {
            return this.GetContentPart(Index);
        }

        public int ContentPartCount
        {
            get
            {
                return this.GetContentPartCount();
            }
        }

        /// <summary>
        /// The getter creates an empty first part when none exists, so reading it can change
        /// ContentPartCount from 0 to 1.
        /// </summary>
        public SBASN1Tree.TElASN1DataSource DataSource
        {
            get
            {
                return this.GetDataSource();
            }
        }
    }
}
