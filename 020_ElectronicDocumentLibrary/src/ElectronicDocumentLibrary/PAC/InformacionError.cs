/*
 * Holds one error as an Id and a Descripcion; Create returns an instance with Id 0 and Descripcion
 * null.
 */
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.PAC
{
    public class InformacionError
    {
        public int Id { get; private set; }
        public string Descripcion { get; private set; }

        private InformacionError()
        {
        }

        public static InformacionError Create()
        {
            return new InformacionError();
        }
    }
}
