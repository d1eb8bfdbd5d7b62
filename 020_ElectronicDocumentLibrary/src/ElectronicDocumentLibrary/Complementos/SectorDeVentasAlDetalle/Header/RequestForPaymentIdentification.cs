/*
 * Models the detallista request-for-payment identification node, which holds one string child
 * tagged "entityType". NewEntity is the only way to build it: it sets the tag, registers the
 * child, applies the caller's namespace and clears the result.
 */
#region using directives

using ElectronicDocumentLibrary.Base;

#endregion

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class RequestForPaymentIdentification : ObjectBase
    {
        #region Constructors

        private RequestForPaymentIdentification()
        {
            // The tag and "detallista:" prefix are fixed here. The caller's namespace comes later,
            // in NewEntity.
            EntityType = ObjectBaseString.NewEntity("entityType", "detallista:");
        }

        #endregion Constructors

        #region Properties

        public ObjectBaseString EntityType { get; private set; }

        #endregion Properties

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(EntityType);
        }

        public static RequestForPaymentIdentification NewEntity(string tagName, string nameSpace)
        {
            RequestForPaymentIdentification newEntity = new RequestForPaymentIdentification { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion Methods
    }
}
