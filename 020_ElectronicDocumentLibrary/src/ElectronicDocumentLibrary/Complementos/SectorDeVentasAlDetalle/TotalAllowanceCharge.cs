using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
  /// <summary>
  /// One charge or allowance entry in the invoice totals.
  /// </summary>
  public class TotalAllowanceCharge : ObjectBase
  {
    /// <summary>
    /// Especifica el indicador para un aviso o una cobertura.
    /// (A: Para indicar un descuento
    /// C: Para indicar un cargo)
    /// </summary>
    public FieldString AllowanceOrChargeType { get; private set; }

    /// <summary>
    /// Calificador de canal donde se especifica un aviso o una cobertura.
    /// </summary>
    public ObjectBaseString SpecialServicesType { get; private set; }

    /// <summary>
    /// Cantidad de flete.
    /// </summary>
    public ObjectBaseString Amount { get; private set; }

    protected override void AddToCleanList()
    {
      // All three members are listed so that Clear resets them together.
      ObjectList.Add(AllowanceOrChargeType);
      ObjectList.Add(SpecialServicesType);
      ObjectList.Add(Amount);
    }

    private TotalAllowanceCharge()
    {
      // This has no prefix, while the two elements below always carry "detallista:". It is created
      // as a field rather than as a nested object.
      AllowanceOrChargeType = FieldString.NewEntity("allowanceOrChargeType");
      SpecialServicesType = ObjectBaseString.NewEntity("specialServicesType", "detallista:");
      Amount = ObjectBaseString.NewEntity("Amount", "detallista:");
    }

    public static TotalAllowanceCharge NewEntity(string tagName, string nameSpace)
    {
      var entity = new TotalAllowanceCharge { TagNameField = tagName };
      entity.AddToCleanList();
      entity.SetNameSpace(nameSpace);
      entity.Clear();
      return entity;
    }
  }
}
