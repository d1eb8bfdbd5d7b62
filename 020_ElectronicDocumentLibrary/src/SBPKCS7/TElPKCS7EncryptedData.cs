/*
 * Holds a version number and a TElPKCS7EncryptedContent that is created with the object and freed
 * by Dispose.
 */
using System;
using System.Runtime.InteropServices;

namespace SBPKCS7
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElPKCS7EncryptedData : IDisposable
    {
        internal int FVersion;
        internal TElPKCS7EncryptedContent FEncryptedContent;
        internal bool FDisposed;

        public TElPKCS7EncryptedData()
        {
            FEncryptedContent = new TElPKCS7EncryptedContent();
            FDisposed = false;
        }

        /// <summary>
        /// Guarded by FDisposed, so repeated calls free the content only once. Afterwards
        /// FEncryptedContent is null, and so EncryptedContent returns null.
        /// </summary>
        public virtual void Dispose()
        {
            if (!FDisposed)
            {
                object Temp = FEncryptedContent;
                SBUtils.__Global.FreeAndNil(ref Temp);
                FEncryptedContent = Temp as TElPKCS7EncryptedContent;
                FDisposed = true;
            }
        }

        public int Version
        {
            get { return FVersion; }
            set { FVersion = value; }
        }

        public TElPKCS7EncryptedContent EncryptedContent
        {
            get { return FEncryptedContent; }
        }
    }
}
