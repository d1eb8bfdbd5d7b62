/*
 * Abstract ordered collection of ObjectBase children that share a namespace prefix. Subclasses
 * only define how one item is built, through CreateObjectOfList, and Add, AddRange and
 * FillWithRandomData all create items that way. SetNameSpace stores the prefix and pushes it to
 * every item already held. Subclasses read NameSpace when they create an item, so items added
 * later take the prefix in force at that moment.
 */
#region using directives

using System;
using System.Collections.Generic;

#endregion

namespace ElectronicDocumentLibrary.Base
{
    public abstract class ListBase<T> : IBase, IRandomData
        where T : ObjectBase
    {
        #region Fields

        /// <summary>
        /// Items are kept in insertion order. The capacity of 5 is only an initial size.
        /// </summary>
        private readonly List<T> objectList = new List<T>(5);
        protected string TagNameField;

        #endregion Fields

        #region Properties

        public string NameSpace { get; private set; }

        public string TagName
        {
            // The prefix and tag are joined with no separator: "detallista:" and "text" give
            // "detallista:text".
            get { return NameSpace + TagNameField; }
        }

        public int Count
        {
            get { return objectList.Count; }
        }

        public T this[int index]
        {
            get
            {
                // An out-of-range read throws IndexOutOfRangeException, while Delete ignores a bad
                // index.
                if(index < 0)
                    throw new IndexOutOfRangeException();
                if(index >= Count)
                    throw new IndexOutOfRangeException();

                return objectList[index];
            }
        }

        public bool IsAssigned
        {
            // A list with zero items reads as unassigned.
            get { return Count > 0; }
        }

        #endregion Properties

        #region Methods

        public void SetNameSpace(string nameSpace)
        {
            NameSpace = nameSpace;
            foreach(T obj in objectList)
                obj.SetNameSpace(nameSpace);
        }

        public void Clear()
        {
            foreach(T obj in objectList)
                obj.Clear();
            // Each item is cleared before the list drops it.
            objectList.Clear();
        }

        public void FillWithRandomData()
        {
            Clear();

            // The list is cleared first, so the result holds only the new random items.
            int addCount = Shared.Random.IntegerNumber(1, 3);
            for(int i = 1; i <= addCount; i++)
            {
                T objectBase = Add();
                objectBase.FillWithRandomData();
            }
        }

        public T Add()
        {
            T newT = CreateObjectOfList();
            objectList.Add(newT);
            return newT;
        }

        public void AddRange(int range)
        {
            // Items are built into a temporary list and appended in one step. A range of 0 adds
            // nothing.
            List<T> rangeList = new List<T>(range);
            for(int i = 0; i < range; i++)
                rangeList.Add(CreateObjectOfList());
            objectList.AddRange(rangeList);
        }

        public void Delete(int index)
        {
            if(index < 0)
                return;
            if(index >= Count)
                return;
            objectList.Remove(objectList[index]);
        }

        protected abstract T CreateObjectOfList();

        #endregion Methods
    }
}
