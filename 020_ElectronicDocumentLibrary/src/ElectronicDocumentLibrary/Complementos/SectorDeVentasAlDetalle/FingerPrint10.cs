/*
 * Builds the fingerprint string for the retail sector complement. Get keeps the data in a field
 * while the base Execute runs. Afterwards, even if Execute throws, it clears FieldList and drops
 * the data reference, so one instance can be reused.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
  public class FingerPrint10 : FingerPrintComplementoBase
  {
    private Data internalData;

    public string Get(Data data)
    {
      internalData = data;
      try
      {
        return this.Execute();
      }
      finally
      {
        this.FieldList.Clear();
        internalData = null;
      }
    }

    protected override void Calculate()
    {
      this.SectorDeVentasAlDetalle();
    }

    private void SectorDeVentasAlDetalle()
    {
    }

    protected FingerPrint10()
    {
      // Initial capacity only; the list can grow beyond two entries.
      this.FieldList = new List<FieldBase>(2);      
      internalData = null;
    }

    public static FingerPrint10 NewEntity()
    {
      var result = new FingerPrint10();
      return result;
    }
  }
}
