/*
 * Holds three separate DES contexts and initializes them together, in order.
 */
using System.Windows.Forms;
using SBDES;
using SBUtils;

namespace SBSSH3DES
{
    /// <summary>
    /// Context1, Context2 and Context3 are separate TDESContext values, each with its own key,
    /// Vector and Tail.
    /// </summary>
    public struct TSSH3DESContext
    {
        public TDESContext Context1;

        public TDESContext Context2;

        public TDESContext Context3;

        public void Initialize()
        {
            Context1.Initialize();
            Context2.Initialize();
            Context3.Initialize();
        }
    }
}
