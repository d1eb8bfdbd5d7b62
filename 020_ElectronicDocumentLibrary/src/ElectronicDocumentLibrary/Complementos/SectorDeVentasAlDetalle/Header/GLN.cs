/*
 * Object model for header parts of the detallista complement: buyer and seller identification,
 * contact data and name-and-address entries. Each class builds its children in a private
 * constructor, with fixed tag names and the "detallista:" prefix, and lists them in
 * AddToCleanList. Instances come only from a static NewEntity, which sets the tag, registers the
 * children, applies the caller's namespace and clears. NameAndAddressList holds any number of
 * NameAndAddress entries, created when requested.
 */
#region using directives

using ElectronicDocumentLibrary.Base;

#endregion

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    /// <summary>
    /// Adds no members to ObjectBaseString. With a private constructor, a GLN can be built only
    /// through NewEntity.
    /// </summary>
    public class GLN : ObjectBaseString
    {
        #region Constructors

        private GLN()
        { }

        #endregion

        #region Methods

        /// <summary>
        /// Declared new so that it hides ObjectBaseString.NewEntity and returns a GLN; the steps
        /// match the base factory.
        /// </summary>
        public static new GLN NewEntity(string tagName, string nameSpace)
        {
            GLN newEntity = new GLN { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Node with a single string child tagged "text".
    /// </summary>
    public class PersonOrDepartmentName : ObjectBase
    {
        #region Constructors

        private PersonOrDepartmentName()
        {
            // The child starts with the fixed "detallista:" prefix. The caller's namespace is
            // applied afterwards by NewEntity.
            Text = ObjectBaseString.NewEntity("text", "detallista:");
        }

        #endregion

        #region Properties

        public ObjectBaseString Text { get; private set; }

        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(Text);
        }

        public static new PersonOrDepartmentName NewEntity(string tagName, string nameSpace)
        {
            PersonOrDepartmentName newEntity = new PersonOrDepartmentName { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Holds one PersonOrDepartmentName child, built with a fixed tag and prefix.
    /// </summary>
    public class ContactInformation : ObjectBase
    {
        #region Constructors

        private ContactInformation()
        {
            PersonOrDepartmentName = PersonOrDepartmentName.NewEntity("personOrDepartmentName",
                                                                      "detallista:");
        }

        #endregion

        #region Properties

        public PersonOrDepartmentName PersonOrDepartmentName { get; private set; }

        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(PersonOrDepartmentName);
        }

        public static new ContactInformation NewEntity(string tagName, string nameSpace)
        {
            ContactInformation newEntity = new ContactInformation { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Pairs a GLN with contact information. Both are registered as children, GLN first.
    /// </summary>
    public class Buyer : ObjectBase
    {
        #region Constructors

        private Buyer()
        {
            // These children exist before TagNameField is set, because the object initializer in
            // NewEntity runs after the constructor.
            GLN = GLN.NewEntity("gln", "detallista:");
            ContactInformation = ContactInformation.NewEntity("contactInformation", "detallista:");
        }

        #endregion

        #region Properties

        public GLN GLN { get; private set; }
        public ContactInformation ContactInformation { get; private set; }
        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(GLN);
            ObjectList.Add(ContactInformation);
        }

        public static Buyer NewEntity(string tagName, string nameSpace)
        {
            Buyer newEntity = new Buyer { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Carries the inherited string value plus a separate string field named "type".
    /// </summary>
    public class AlternatePartyIdentification : ObjectBaseString
    {
        #region Constructors

        private AlternatePartyIdentification()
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

        /// <summary>
        /// Uses the same sequence as the other factories: set the tag, register the children, apply
        /// the namespace, clear.
        /// </summary>
        public static new AlternatePartyIdentification NewEntity(string tagName, string nameSpace)
        {
            AlternatePartyIdentification newEntity = new AlternatePartyIdentification { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// GLN and AlternatePartyIdentification are both registered, so Clear and SetNameSpace
    /// reach them.
    /// </summary>
    public class Seller : ObjectBase
    {
        #region Constructors

        private Seller()
        {
            // Both children start with the fixed "detallista:" prefix. NewEntity then applies the
            // seller's namespace.
            GLN = GLN.NewEntity("gln", "detallista:");
            AlternatePartyIdentification = AlternatePartyIdentification.NewEntity("alternatePartyIdentification",
                                                                                  "detallista:");
        }

        #endregion

        #region Properties

        public GLN GLN { get; private set; }
        public AlternatePartyIdentification AlternatePartyIdentification { get; private set; }
        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(GLN);
            ObjectList.Add(AlternatePartyIdentification);
        }

        public static Seller NewEntity(string tagName, string nameSpace)
        {
            Seller newEntity = new Seller { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Four string children: name, street, city and postal code, registered in that order.
    /// </summary>
    public class NameAndAddress : ObjectBase
    {
        #region Constructors

        private NameAndAddress()
        {
            Name = ObjectBaseString.NewEntity("name", "detallista:");
            StreetAddressOne = ObjectBaseString.NewEntity("streetAddressOne", "detallista:");
            City = ObjectBaseString.NewEntity("city", "detallista:");
            PostalCode = ObjectBaseString.NewEntity("postalCode", "detallista:");
        }

        #endregion

        #region Properties

        public ObjectBaseString Name { get; private set; }
        public ObjectBaseString StreetAddressOne { get; private set; }
        public ObjectBaseString City { get; private set; }
        public ObjectBaseString PostalCode { get; private set; }
        #endregion

        #region Methods

        protected override void AddToCleanList()
        {
            ObjectList.Add(Name);
            ObjectList.Add(StreetAddressOne);
            ObjectList.Add(City);
            ObjectList.Add(PostalCode);
        }

        public static NameAndAddress NewEntity(string tagName, string nameSpace)
        {
            NameAndAddress newEntity = new NameAndAddress { TagNameField = tagName };
            newEntity.AddToCleanList();
            newEntity.SetNameSpace(nameSpace);
            newEntity.Clear();
            return newEntity;
        }

        #endregion
    }

    /// <summary>
    /// Ordered list of NameAndAddress entries. It is empty when created.
    /// </summary>
    public class NameAndAddressList : ListBase<NameAndAddress>
    {
        #region Constructors

        private NameAndAddressList()
        { }

        #endregion Constructors

        #region Methods

        protected override NameAndAddress CreateObjectOfList()
        {
            // Uses the list's current NameSpace, so each entry takes the prefix in force when it
            // is added, with the fixed tag "nameAndAddress".
            return NameAndAddress.NewEntity("nameAndAddress", NameSpace);
        }

        public static NameAndAddressList NewEntity(string tagName, string nameSpace)
        {
            // Unlike the object factories there is no AddToCleanList or Clear step, because a new
            // list holds no items yet.
            NameAndAddressList newEntity = new NameAndAddressList { TagNameField = tagName };
            newEntity.SetNameSpace(nameSpace);
            return newEntity;
        }

        #endregion Methods
    }
}
