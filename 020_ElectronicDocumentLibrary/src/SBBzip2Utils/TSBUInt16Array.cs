/*
 * Stores ushort values in the long array of TSBDataArray, widening on set and casting back on get,
 * so each value round-trips unchanged.
 */
using System.Runtime.InteropServices;

namespace SBBzip2Utils
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TSBUInt16Array : TSBDataArray
    {
        public ushort GetData(int Index)
        {
            return (ushort) this.GetArrayData(Index);
        }

        public void SetData(ushort Data, int Index)
        {
            this.SetArrayData((long) Data, Index);
        }

        public TSBUInt16Array(int Len)
            : base(Len)
        {
        }
    }
}
