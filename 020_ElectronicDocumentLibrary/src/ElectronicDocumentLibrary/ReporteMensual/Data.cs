/*
 * Top-level list of monthly report entries with an empty tag and namespace; each new item comes
 * from ReportInformation.NewEntity.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.ReporteMensual
{
    public class Data : ListBase<ReportInformation>
    {
        protected override ReportInformation CreateObjectOfList()
        {
            return ReportInformation.NewEntity();
        }

        private Data()
        {
        }

        public static Data NewEntity()
        {
            var value = new Data
            {
                TagNameField = string.Empty
            };
            value.SetNameSpace(string.Empty);
            return value;
        }
    }
}
