/*
 * RC4 cipher state; Initialize zeroes L and K and allocates a 256-byte TK.
 */
namespace SBRC4
{
    public struct TRC4Context
    {
        public byte L;
        public byte K;
        public byte[] TK;

        public void Initialize()
        {
            this.L = 0;
            this.K = 0;
            this.TK = new byte[256];
        }
    }
}
