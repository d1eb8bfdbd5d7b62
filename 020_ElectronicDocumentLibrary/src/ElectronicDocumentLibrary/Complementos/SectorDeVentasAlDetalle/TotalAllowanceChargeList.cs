using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
  public class TotalAllowanceChargeList : ListBase<TotalAllowanceCharge>
  {
    /// <summary>
    /// Every new item is tagged "TotalAllowanceCharge" and takes the list's own namespace, so
    /// SetNameSpace must run before items are created.
    /// </summary>
    protected override TotalAllowanceCharge CreateObjectOfList()
    {
      return TotalAllowanceCharge.NewEntity("TotalAllowanceCharge", NameSpace);
    }

    #region NewEntity

    private TotalAllowanceChargeList()
    {
    }

    /// <summary>
    /// Creates a new instance of the <code>TotalAllowanceChargeList</code> class.
    /// </summary>
    /// <param name="tagName">Name of the XMLNode.</param>
    /// <param name="nameSpace">Namespace of the XMLNode.</param>
    /// <returns>New instance of the <code>TotalAllowanceChargeList</code> class.</returns>
    public static TotalAllowanceChargeList NewEntity(string tagName, string nameSpace)
    {
      // The list is not cleared here and starts with whatever ListBase provides. Items are only
      // added through CreateObjectOfList.
      var entity = new TotalAllowanceChargeList { TagNameField = tagName };
      entity.SetNameSpace(nameSpace);
      return entity;
    }

    #endregion NewEntity
  }
}
