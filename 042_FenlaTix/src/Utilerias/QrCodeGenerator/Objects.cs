using System;

namespace FenlaTix.Utilerias.QrCodeGenerator
{
    /// <summary>
    /// Argument check the Reed-Solomon generator calls (java.util.Objects.requireNonNull).
    /// </summary>
    internal static class Objects
    {
        internal static T RequireNonNull<T>(T arg)
        {
            if (arg == null)
                throw new ArgumentNullException();
            return arg;
        }
    }
}
