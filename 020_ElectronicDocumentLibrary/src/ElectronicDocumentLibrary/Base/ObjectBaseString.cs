/*
 * An ObjectBase that carries one string value in an internal FieldString, which the constructor
 * creates empty. Value, AsString and AsXML pass straight through to that field. Clear and
 * FillWithRandomData run the base step first and then the field's. NewEntity sets the tag,
 * registers the field through AddToCleanList, applies the namespace and then clears, the order the
 * derived factories repeat.
 */
#region using directives


#endregion

namespace ElectronicDocumentLibrary.Base
{
    public class ObjectBaseString : ObjectBase
    {
        private readonly FieldString internalValue;

        #region Methods

        protected ObjectBaseString()
        {
            internalValue = FieldString.NewEntity(string.Empty);
        }

        #endregion

        #region Properties

        public string Value
        {
            get { return internalValue.Value; }
            set { internalValue.Value = value; }
        }

        public bool IsAssigned
        {
            // True when either the base object or the wrapped value reports an assignment.
            get { return base.IsAssigned || internalValue.IsAssigned; }
        }
        #endregion

        #region Methods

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
        #endregion

        #region Methods

        public static ObjectBaseString NewEntity(string tagName, string nameSpace)
        {
            // TagNameField is set by the object initializer, which runs after the constructor has
            // built the internal field.
            ObjectBaseString newEntity = new ObjectBaseString { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }
}
