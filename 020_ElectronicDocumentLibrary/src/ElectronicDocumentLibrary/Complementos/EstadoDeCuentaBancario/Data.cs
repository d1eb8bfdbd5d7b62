/*
 * Holds the bank-statement complement's header: five string attributes and a nested Movimientos
 * object created with the "ecb:" prefix. Every child is added to ObjectList in AddToCleanList,
 * which NewEntity calls before SetNameSpace and Clear; instances exist only through that factory.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    public class Data : ObjectBase
    {
        public FieldString Version { get; private set; }
        public FieldString NumeroCuenta { get; private set; }
        public FieldString NombreCliente { get; private set; }
        public FieldString Periodo { get; private set; }
        public FieldString Sucursal { get; private set; }
        public Movimientos Movimientos { get; private set; }


        protected override void AddToCleanList()
        {
            ObjectList.Add(Version);
            ObjectList.Add(NumeroCuenta);
            ObjectList.Add(NombreCliente);
            ObjectList.Add(Periodo);
            ObjectList.Add(Sucursal);
            ObjectList.Add(Movimientos);
        }


        private Data()
        {
            Version = FieldString.NewEntity("version");
            NumeroCuenta = FieldString.NewEntity("numeroCuenta");
            NombreCliente = FieldString.NewEntity("nombreCliente");
            Periodo = FieldString.NewEntity("periodo");
            Sucursal = FieldString.NewEntity("sucursal");
            // Unlike the string fields, which take only a tag, the nested object gets its
            // namespace prefix here, fixed, rather than from the nameSpace passed to NewEntity.
            Movimientos = Movimientos.NewEntity("Movimientos", "ecb:");
        }


        public static Data NewEntity(string tagName, string nameSpace)
        {
            var internalData = new Data();
            internalData.TagNameField = tagName;
            internalData.AddToCleanList();
            internalData.SetNameSpace(nameSpace);
            internalData.Clear();

            return internalData;
        }
    }
}
