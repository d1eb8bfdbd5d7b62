/*
 * Each member's value is a character code, so casting it to char gives 'I', 'E' or 'T'.
 */
using System;

namespace ElectronicDocumentLibrary.ReporteMensual
{
    [Flags]
    public enum NaturalezaType
    {
        Ingreso = 'I',
        Egreso = 'E',
        Traslado = 'T'
    }
}
