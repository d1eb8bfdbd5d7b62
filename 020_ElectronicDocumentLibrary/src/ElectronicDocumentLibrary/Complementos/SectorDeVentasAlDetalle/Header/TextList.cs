/*
 * Further detallista header parts: a list of text strings, special instructions made of a code and
 * a text list, and reference identifications with a type. It also holds the order, additional
 * information and delivery note nodes, which group reference lists and dates. Object types create
 * their children in private constructors and register them in AddToCleanList. List types derive
 * from ListBase, start empty and create each item through CreateObjectOfList with the list's
 * current NameSpace. All instances come from static NewEntity factories.
 */
#region using directives

using ElectronicDocumentLibrary.Base;

#endregion

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    /// <summary>
    /// Each item is a plain ObjectBaseString.
    /// </summary>
    public class TextList : ListBase<ObjectBaseString>
    {
        #region Constructors

        private TextList()
        { }

        #endregion

        #region Methods

        protected override ObjectBaseString CreateObjectOfList()
        {
            // The item tag is fixed at "text". The prefix is the list's namespace at the moment of
            // the Add.
            return ObjectBaseString.NewEntity("text", NameSpace);
        }

        public static TextList NewEntity(string tagName, string nameSpace)
        {
            // There is no Clear step because a new list holds no items.
            TextList newEntity = new TextList { TagNameField = tagName };
            newEntity.SetNameSpace(nameSpace);
            return newEntity;
        }

        #endregion
    }

    public class SpecialInstruction : ObjectBase
    {
        #region Constructors

        private SpecialInstruction()
        {
            // TextList is created in this constructor, so AddToCleanList registers it as a child.
            Code = FieldString.NewEntity("code");
            // The list's own tag is "text", the same tag its items get from CreateObjectOfList.
            TextList = TextList.NewEntity("text", "detallista:");
        }

        #endregion

        #region Properties

        /// <summary>
        /// Code is a FieldString, not an ObjectBase, yet it is registered in the same ObjectList as
        /// TextList.
        /// </summary>
        public FieldString Code { get; private set; }
        public TextList TextList { get; private set; }
        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(Code);
            ObjectList.Add(TextList);
        }

        public static SpecialInstruction NewEntity(string tagName, string nameSpace)
        {
            SpecialInstruction newEntity = new SpecialInstruction { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// List of SpecialInstruction entries, each created with the tag "specialInstruction".
    /// </summary>
    public class SpecialInstructionList : ListBase<SpecialInstruction>
    {
        #region Constructors

        private SpecialInstructionList()
        { }

        #endregion Constructors

        #region Methods

        protected override SpecialInstruction CreateObjectOfList()
        {
            return SpecialInstruction.NewEntity("specialInstruction", NameSpace);
        }

        public static SpecialInstructionList NewEntity(string tagName, string nameSpace)
        {
            SpecialInstructionList newEntity = new SpecialInstructionList { TagNameField = tagName };
            newEntity.SetNameSpace(nameSpace);
            return newEntity;
        }

        #endregion Methods
    }

    /// <summary>
    /// Derives from ObjectBase, not ObjectBaseString, so it has no string value of its own, only
    /// the "type" field.
    /// </summary>
    public class ReferenceIdentification : ObjectBase
    {
        #region Constructors

        private ReferenceIdentification()
        {
            TypeDefinition = FieldString.NewEntity("type");
        }

        #endregion

        #region Properties

        public FieldString TypeDefinition { get; private set; }

        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(TypeDefinition);
        }

        public static ReferenceIdentification NewEntity(string tagName, string nameSpace)
        {
            ReferenceIdentification newEntity = new ReferenceIdentification { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Each entry is created with the tag "referenceIdentification", the same tag the parent nodes
    /// give the list itself.
    /// </summary>
    public class ReferenceIdentificationList : ListBase<ReferenceIdentification>
    {
        #region Constructors

        private ReferenceIdentificationList()
        { }

        #endregion Constructors

        #region Methods

        protected override ReferenceIdentification CreateObjectOfList()
        {
            return ReferenceIdentification.NewEntity("referenceIdentification", NameSpace);
        }

        public static ReferenceIdentificationList NewEntity(string tagName, string nameSpace)
        {
            ReferenceIdentificationList newEntity = new ReferenceIdentificationList { TagNameField = tagName };
            newEntity.SetNameSpace(nameSpace);
            return newEntity;
        }

        #endregion Methods
    }

    /// <summary>
    /// Pairs a date with a reference list. The date is registered first, then the list.
    /// </summary>
    public class OrderIdentification : ObjectBase
    {
        #region Constructors

        private OrderIdentification()
        {
            ReferenceDate = ObjectBaseDate.NewEntity("ReferenceDate", "detallista:");
            ReferenceIdentificationList = ReferenceIdentificationList.NewEntity("referenceIdentification",
                                                                                "detallista:");
        }

        #endregion

        #region Properties

        public ObjectBaseDate ReferenceDate { get; private set; }
        public ReferenceIdentificationList ReferenceIdentificationList { get; private set; }

        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(ReferenceDate);
            ObjectList.Add(ReferenceIdentificationList);
        }

        public static OrderIdentification NewEntity(string tagName, string nameSpace)
        {
            OrderIdentification newEntity = new OrderIdentification { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Holds only a reference identification list.
    /// </summary>
    public class AdditionalInformation : ObjectBase
    {
        #region Constructors

        private AdditionalInformation()
        {
            ReferenceIdentificationList = ReferenceIdentificationList.NewEntity("referenceIdentification",
                                                                                "detallista:");
        }

        #endregion

        #region Properties

        public ReferenceIdentificationList ReferenceIdentificationList { get; private set; }

        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(ReferenceIdentificationList);
        }

        public static AdditionalInformation NewEntity(string tagName, string nameSpace)
        {
            AdditionalInformation newEntity = new AdditionalInformation { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Holds the same two kinds of child as OrderIdentification, but registers them the other way
    /// round: list first, then date.
    /// </summary>
    public class DeliveryNote : ObjectBase
    {
        #region Constructors

        private DeliveryNote()
        {
            ReferenceIdentificationList = ReferenceIdentificationList.NewEntity("referenceIdentification",
                                                                                "detallista:");
            ReferenceDate = ObjectBaseDate.NewEntity("ReferenceDate", "detallista:");
        }

        #endregion

        #region Properties

        public ReferenceIdentificationList ReferenceIdentificationList { get; private set; }
        public ObjectBaseDate ReferenceDate { get; private set; }
        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(ReferenceIdentificationList);
            ObjectList.Add(ReferenceDate);
        }

        public static DeliveryNote NewEntity(string tagName, string nameSpace)
        {
            DeliveryNote newEntity = new DeliveryNote { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }
}
