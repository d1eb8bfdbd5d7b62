/*
 * Cancel is zero, so a default-initialised StatusType reads as Cancel.
 */
using System;

namespace ElectronicDocumentLibrary.ReporteMensual
{
    [Flags]
    public enum StatusType
    {
        Cancel = 0,
        Active = 1
    }
}
