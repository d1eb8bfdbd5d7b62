/*
 * Joins the folio and client strings, reorders their characters with InvierteCadena, then returns
 * the result of modEncryptar.EncriptarCadena. Before encrypting, it sets the module's two shared
 * pattern fields, so the order of calls matters.
 */
using Microsoft.VisualBasic;

namespace clsCrypto
{
    public class clsCrypto
    {
        public string VentaACredito(string FolioFact, string Cliente)
        {
            return GeneraVentaCredito(FolioFact, Cliente);
        }
        private string GeneraVentaCredito(string FolioFact, string Cliente)
        {
            string VentaACredito;
            string VarTexto = "";

            // These shared fields are overwritten on every call, before EncriptarCadena runs.
            modEncryptar.patron_busqueda = "0ABIZ2ÑEBDNOE3CWG4L56OS78ÑI9XQ";
            modEncryptar.Patron_encripta = "VQÑO8DK1VGIPZXAR3U21459SLD6XBZ";

            VentaACredito = FolioFact + Cliente;            
            VentaACredito = InvierteCadena(VentaACredito);
            VarTexto = modEncryptar.EncriptarCadena(VentaACredito);

            return VarTexto;

        }
        /// <summary>
        /// Takes characters alternately from both ends: "abcde" becomes "aebdc" and "abcd" becomes
        /// "adbc". A one-character input returns an empty string.
        /// </summary>
        private string InvierteCadena(string Cadena)
        {
            int Ind = 1;
            string InvierteCadena;
            int Lon = Strings.Len(Cadena); 

            InvierteCadena = "";
                      
            while (Ind != Lon & Lon > 0)
            {                
                InvierteCadena = InvierteCadena + Strings.Mid(Cadena, Ind, 1) + Strings.Mid(Cadena, Lon, 1);

                Ind = Ind + 1; Lon = Lon - 1;

                // For odd lengths the indexes meet at the middle character, which is appended
                // once.
                if (Ind == Lon)
                {

                    if (Strings.Len(InvierteCadena) < Strings.Len(Cadena))

                        InvierteCadena += Strings.Mid(Cadena, Lon, 1);

                    break;
                }
                // For even lengths the indexes cross here, after every character has been used.
                if (Ind > Lon)
                {
                    break;
                }
            }

            return InvierteCadena;
        }
        
    }
}
