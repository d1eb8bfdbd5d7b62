/*
 * The extension parses a DER-encoded buffer into a list of TElAccessDescription entries and
 * exposes that list by index and count. SetValue checks that the buffer is a single SEQUENCE of
 * inner SEQUENCEs. From each inner SEQUENCE it takes an OBJECT IDENTIFIER as the access method and
 * loads the second field as a general name. FList is the shared store behind the indexer, Count,
 * Remove and Clear. Setting Count pads the list with empty entries or truncates it from the end.
 */
using System;
using System.Reflection;
using System.Runtime.InteropServices;
using SBUtils;
using SBASN1Tree;
using System.Collections;
using System.Runtime.CompilerServices;

namespace SBX509Ext
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElAuthorityInformationAccessExtension : TElCustomExtension
    {
        /// <summary>
        /// Every element added by the code here is a TElAccessDescription. The typed getter relies
        /// on that.
        /// </summary>
        protected internal ArrayList FList;

        protected internal TElAccessDescription GetAccessDescriptions(int Index)
        {
            TElAccessDescription result = null;
            // Because of the `as` cast, an element of any other type would come back as null. An
            // out-of-range Index throws ArgumentOutOfRangeException from ArrayList.
            result = (FList[Index] as TElAccessDescription);
            return result;
        }

        protected internal int GetCount()
        {
            int result = 0;
            result = FList.Count;
            return result;
        }

        protected internal void SetCount(int Value)
        {
            // Example: with 5 entries and Value 2, RemoveRange(2, 3) drops indices 2 to 4. A
            // negative Value takes this branch, and ArrayList then throws.
            if (Value < FList.Count)
            {
                FList.RemoveRange(Value, FList.Count - Value);
            }
            else
            {
                // Growing appends fresh, empty descriptions until the list reaches Value. With 2
                // entries and Value 4, two are added.
                while (true)
                {
                    if (FList.Count >= Value)
                        break;
                    FList.Add(new TElAccessDescription());
                }
            }
        }

        protected internal void ClearList()
        {
            FList.Clear();
        }

        protected internal override void Clear()
        {
            ClearList();
        }

        protected internal override byte[] GetOID()
        {
            byte[] result = (byte[])((TBufferTypeConst)"");
            return result;
        }

        protected internal override void SetOID(byte[] Value)
        {
        }

        protected internal override void SetValue(byte[] Value)
        {
            TElAccessDescription accessDescription;
            // The base class receives the raw buffer before parsing begins.
            base.SetValue(Value);
            TElASN1ConstrainedTag tag = new TElASN1ConstrainedTag();
            try
            {
                if (tag.LoadFromBuffer(Value))
                {
                    // 48 is the DER tag for SEQUENCE. The outer structure must be exactly one
                    // SEQUENCE, or the extension is rejected.
                    if ((tag.Count == 1) && tag.GetField(0).CheckType(48, true))
                    {
                        // The do-while visits every child index from 0 to Count-1. With 3
                        // children, i1 goes from 2 to 3 and the loop runs for i = 0, 1 and 2. The
                        // surrounding if skips an empty SEQUENCE entirely.
                        int i1 = ((TElASN1ConstrainedTag)tag.GetField(0)).Count - 1;
                        int i = 0;
                        if (i <= i1)
                        {
                            i1++;
                            do
                            {
                                // A child that is not a SEQUENCE raises an error. A SEQUENCE child
                                // that fails the next test is passed over without an error.
                                if (((TElASN1ConstrainedTag)tag.GetField(0)).GetField(i).CheckType(48, true))
                                {
                                    // The child must have exactly two fields, and the first must
                                    // carry tag 6, OBJECT IDENTIFIER.
                                    if ((((TElASN1ConstrainedTag)((TElASN1ConstrainedTag)tag.GetField(0)).GetField(i)).Count == 2) && ((TElASN1ConstrainedTag)((TElASN1ConstrainedTag)tag.GetField(0)).GetField(i)).GetField(0).CheckType(6, false))
                                    {
                                        accessDescription = new TElAccessDescription();
                                        // The raw OID content becomes the access method. The
                                        // second field is parsed by the general name's own loader.
                                        accessDescription.FAccessMethod = ((TElASN1SimpleTag)((TElASN1ConstrainedTag)((TElASN1ConstrainedTag)tag.GetField(0)).GetField(i)).GetField(0)).Content;
                                        accessDescription.FGeneralName.LoadFromTag(((TElASN1ConstrainedTag)((TElASN1ConstrainedTag)tag.GetField(0)).GetField(i)).GetField(1));
                                        FList.Add(accessDescription);
                                    }
                                }
                                else
                                {
                                    RaiseInvalidExtensionError();
                                }
                                i++;
                            }
                            while (i != i1);
                        }
                    }
                    else
                    {
                        RaiseInvalidExtensionError();
                    }
                }
                else
                {
                    RaiseInvalidExtensionError();
                }
            }
            finally
            {
                // The finally block runs on every exit, including exceptions, so the parse tree
                // goes to FreeAndNil whether or not the input was valid.
                object tempObject1 = tag;
                SBUtils.__Global.FreeAndNil(ref tempObject1);
                tag = tempObject1 as TElASN1ConstrainedTag;
            }
        }

        public TElAuthorityInformationAccessExtension()
        {
            FList = new ArrayList();
        }

        public void Remove(int Index)
        {
            TElAccessDescription obj = FList[Index] as TElAccessDescription;
            // RemoveAt shifts every later entry down one index. It throws
            // ArgumentOutOfRangeException for an index outside the list.
            FList.RemoveAt(Index);
        }

        /// <summary>
        /// IndexerName makes the indexer appear as AccessDescriptions to other .NET languages. It
        /// has no setter, so entries are replaced only through the returned objects.
        /// </summary>
        [IndexerName("AccessDescriptions")]
        public TElAccessDescription this[int Index]
        {
            get
            {
                return GetAccessDescriptions(Index);
            }
        }

        public int Count
        {
            get
            {
                return GetCount();
            }
            // Assigning Count resizes the list through SetCount, which adds or removes entries.
            set
            {
                SetCount(value);
            }
        }
    }
}
