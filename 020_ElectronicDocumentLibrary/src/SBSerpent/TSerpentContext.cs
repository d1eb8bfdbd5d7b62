/*
 * Serpent cipher state; Initialize allocates a 33-by-4 ExpandedKey and a 16-byte IV.
 */
namespace SBSerpent
{
    public struct TSerpentContext
    {
        public uint[,] ExpandedKey;
        public byte[] IV;

        public void Initialize()
        {
            this.ExpandedKey = new uint[33, 4];
            this.IV = new byte[16];
        }
    }
}
