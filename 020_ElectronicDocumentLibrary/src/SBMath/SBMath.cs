/*
 * Progress callback that takes caller data and returns a bool.
 */
using SBUtils;

using SBMath;

namespace SBMath
{
    public delegate bool TSBMathProgressFunc(object Data);

}
