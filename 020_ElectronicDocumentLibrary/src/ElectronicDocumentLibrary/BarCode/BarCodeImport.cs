/*
 * Declares P/Invoke entry points into the native BarCodeLibrary.dll; the runtime loads that
 * library and looks up each function by name on its first call.
 */
using System.Runtime.InteropServices;


namespace ElectronicDocumentLibrary.BarCode
{
    internal static class BarCodeImport
    {
        [DllImport("BarCodeLibrary.dll")]
        internal static extern string LibraryVersion();

        [DllImport("BarCodeLibrary.dll")]
        internal static extern void GenerateFile(string text, string fileName);

        [DllImport("BarCodeLibrary.dll")]
        internal static extern string SetConfiguration(int size, int imageFormat);
    }
}
