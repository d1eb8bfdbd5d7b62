/*
 * Contract for writing a Data object to a file, a stream or a returned string; unlike ILoad, none
 * of its methods returns a success flag.
 */
using ElectronicDocumentLibrary.Complementos;
using System.IO;

namespace ElectronicDocumentLibrary.Document
{
    public interface ISave
    {
        void SaveToFile(string fileName, Data data, ComplementoBussines complementoBussines);
        void SaveToStream(Stream stream, Data data, ComplementoBussines complementoBussines);
        string SaveToString(Data data, ComplementoBussines complementoBussines);
    }
}
