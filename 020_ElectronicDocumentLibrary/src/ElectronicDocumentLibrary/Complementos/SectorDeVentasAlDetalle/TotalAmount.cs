using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
  /// <summary>
  /// Wrapper holding the invoice's total charges or allowances amount.
  /// </summary>
  public class TotalAmount : ObjectBase
  {
    /// <summary>
    /// Cantidad total de los cargos o abonos contenidos en la factura. Este valor debe corresponder con el campo suma de totales de los
    /// cargos o abonos del total de los apartados
    /// </summary>
    public ObjectBaseString Amount { get; private set; }

    protected override void AddToCleanList()
    {
      ObjectList.Add(Amount);
    }

    private TotalAmount()
    {
      // Amount always uses the "detallista:" prefix, whatever namespace is passed to NewEntity.
      Amount = ObjectBaseString.NewEntity("Amount", "detallista:");
    }

    public static TotalAmount NewEntity(string tagName, string nameSpace)
    {
      var entity = new TotalAmount { TagNameField = tagName };
      entity.AddToCleanList();
      entity.SetNameSpace(nameSpace);
      entity.Clear();
      return entity;
    }
  }
}
