/*
 * Base for document parts that are built from child parts. Each subclass registers its children in
 * ObjectList through AddToCleanList. IsAssigned, Clear, FillWithRandomData and SetNameSpace then
 * pass down that list recursively. Before AddToCleanList has run, the list is empty, so IsAssigned
 * is false and these calls reach no child.
 */
using System.Collections.Generic;

namespace ElectronicDocumentLibrary.Base
{
    public abstract class ObjectBase : IBase, IRandomData
    {
        protected string TagNameField;
        protected readonly List<IBase> ObjectList = new List<IBase>(5);
        public bool IsAssigned
        {
            get
            {
                foreach (IBase item in ObjectList)
                {
                    if (item.IsAssigned)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        public string NameSpace { get; private set; }

        /// <summary>
        /// NameSpace is put verbatim in front of TagNameField with no separator added: NameSpace
        /// "ns:" and TagNameField "Emisor" give "ns:Emisor", and an empty NameSpace gives the bare
        /// field name.
        /// </summary>
        public string TagName { get { return NameSpace + TagNameField; } }

        public virtual void Clear()
        {
            foreach (IBase item in ObjectList)
            {
                item.Clear();
            }
        }
        public virtual void FillWithRandomData()
        {
            foreach (IBase item in ObjectList)
            {
                item.FillWithRandomData();
            }
        }

        public void SetNameSpace(string nameSpace)
        {
            NameSpace = nameSpace;
            foreach (IBase item in ObjectList)
            {
                item.SetNameSpace(nameSpace);
            }
        }

        protected abstract void AddToCleanList();

        protected ObjectBase()
        {
        }
    }
}
