/*
 * Callback types for allocating and freeing byte-array blocks, each given an AppData buffer.
 */
using OblaNix;

namespace OblaNix
{
    public delegate byte[] TAlloc(byte[] AppData, int Items, int Size);

    public delegate void TFree(byte[] AppData, byte[] Block);

    internal delegate void voidpf();
}
