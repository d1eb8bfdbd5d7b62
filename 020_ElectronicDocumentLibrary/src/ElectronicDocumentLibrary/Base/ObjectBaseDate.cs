/*
 * Wraps a single FieldDate inside an ObjectBase so a date can be handled as an object with its own
 * tag and namespace. Value, AsString and AsXML pass straight through to the inner field, which
 * itself has an empty tag name.
 */
using System;

namespace ElectronicDocumentLibrary.Base
{
    public class ObjectBaseDate : ObjectBase
    {
        private readonly FieldDate internalValue;

        public DateTime Value
        {
            get { return internalValue.Value; }
            set { internalValue.Value = value; }
        }

        public new bool IsAssigned
        {
            // Because this hides rather than overrides the base member, the combined result is
            // seen only through a reference typed as ObjectBaseDate.
            get { return base.IsAssigned || internalValue.IsAssigned; }
        }


        public override void Clear()
        {
            base.Clear();
            internalValue.Clear();
        }


        public override void FillWithRandomData()
        {
            base.FillWithRandomData();
            internalValue.FillWithRandomData();
        }


        public string AsString()
        {
            return internalValue.AsString();
        }


        public string AsXML()
        {
            return internalValue.AsXML();
        }


        protected override void AddToCleanList()
        {
            ObjectList.Add(internalValue);
        }


        private ObjectBaseDate()
        {
            internalValue = FieldDate.NewEntity(string.Empty);
        }


        public static ObjectBaseDate NewEntity(string tagName, string nameSpace)
        {
            var internalBase = new ObjectBaseDate();
            internalBase.TagNameField = tagName;
            // The inner field is registered in ObjectList before SetNameSpace and Clear run on the
            // new object.
            internalBase.AddToCleanList();
            internalBase.SetNameSpace(nameSpace);
            internalBase.Clear();

            return internalBase;
        }
    }
}
