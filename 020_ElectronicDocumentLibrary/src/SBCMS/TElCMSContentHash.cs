/*
 * Keeps hash values keyed by an integer algorithm id in two parallel arrays, where the value at
 * index i belongs to the algorithm id at the same index. SetHash replaces or appends an entry,
 * GetHash looks one up, and Clear empties both arrays.
 */
namespace SBCMS {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class TElCMSContentHash {
    private int[] FHashAlgorithms;
    private byte[][] FHashValues;

    public TElCMSContentHash () {
        Clear();
    }

    public void Clear () {
        SBUtils.__Global.SetLength(ref FHashAlgorithms, 0);
        SBUtils.__Global.SetLength(ref FHashValues, 0);
    }

    /// <summary>
    /// Does a linear search for the first matching id. It returns the stored array itself, or
    /// EmptyBuffer when the id is absent or no hashes are set.
    /// </summary>
    public byte[] GetHash (int Alg) {
        byte[] buf = SBUtils.__Global.EmptyBuffer;
        int algCount;
        if (FHashAlgorithms != null) {
            algCount = ((System.Array)FHashAlgorithms).Length;
        } else {
            algCount = 0;
        }
        int last = algCount - 1;
        int i = 0;
        if (i <= last) {
            last++;
            do {
                if (FHashAlgorithms[i] == Alg) {
                    buf = FHashValues[i];
                    break;
                }
                i++;
            } while (i != last);
        }

        return buf;
    }

    /// <summary>
    /// An existing entry for Alg is replaced in place; otherwise both arrays grow by one. From
    /// empty, SetHash(Alg, v) gives length 1 with Alg at index 0. Each id therefore appears at most
    /// once when entries are set only through this method.
    /// </summary>
    public void SetHash (int Alg, byte[] Value) {
        int algCount;
        if (FHashAlgorithms != null) {
            algCount = ((System.Array)FHashAlgorithms).Length;
        } else {
            algCount = 0;
        }
        int last = algCount - 1;
        int i = 0;
        if (i <= last) {
            last++;
            do {
                if (FHashAlgorithms[i] == Alg) {
                    FHashValues[i] = SBUtils.__Global.CloneBuffer(Value);
                    return;
                }
                i++;
            } while (i != last);
        }
        int newIndex;
        if (FHashAlgorithms != null) {
            newIndex = ((System.Array)FHashAlgorithms).Length;
        } else {
            newIndex = 0;
        }
        int n = newIndex;
        SBUtils.__Global.SetLength(ref FHashAlgorithms, n + 1);
        SBUtils.__Global.SetLength(ref FHashValues, n + 1);
        FHashAlgorithms[n] = Alg;
        FHashValues[n] = SBUtils.__Global.CloneBuffer(Value);
    }
}
} // SBCMS
