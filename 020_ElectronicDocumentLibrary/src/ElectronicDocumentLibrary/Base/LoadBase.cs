/*
 * Copies attribute values from an XML element into a list of fields, and offers static helpers
 * that read a named attribute or a version number. A subclass fills FieldList with the target
 * fields and then calls LoadData on the element that holds the values. Each field is matched to an
 * attribute by its TagName.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.XPath;
using ElectronicDocumentLibrary.Utils;
using Shared;

namespace ElectronicDocumentLibrary.Base
{
    public abstract class LoadBase
    {
        protected XmlDocument XmlDocument;

        #region ***Fields***
        protected List<FieldBase> FieldList;
        protected string URI;
        #endregion

        #region ***Methods***

        /// <summary>
        /// The navigator must be positioned on an element. Fields with no matching attribute keep
        /// whatever value they already had, and an element without attributes changes nothing.
        /// </summary>
        protected void LoadData(XPathNavigator node)
        {
            if (!node.HasAttributes)
                return;

            foreach (var field in FieldList)
            {
                // A successful MoveToAttribute leaves the navigator on the attribute. Moving back
                // to the parent puts it on the element again, so GetAttribute and the next field's
                // lookup both start from the element.
                if (!node.MoveToAttribute(field.TagName, string.Empty))
                    continue;

                node.MoveToParent();
                var text = node.GetAttribute(field.TagName, string.Empty);
                field.SetData(text);
            }
        }

        #endregion

        #region ***Static Methods***

        public static int GetVersionAttribute(XmlNode node, string attributeTagName = "version")
        {
            // A null node, a missing attribute or an empty value all yield 0.
            if (node == null)
                return 0;

            var version = GetAttributeValue(node, attributeTagName);
            if (StringManage.IsEmpty(version))
                return 0;
            return Internal.GetVersion(version);
        }

        public static string GetAttributeValue(XmlNode node, string attribute)
        {
            if (node == null || node.Attributes == null)
                return null;

            string result = null;

            // String.Compare here is case-sensitive and is made against the qualified Name, so a
            // prefixed attribute must be requested with its prefix. The first match wins, and null
            // is returned when nothing matches.
            for (var index = 0; index < node.Attributes.Count; index++)
                if (String.Compare(node.Attributes[index].Name, attribute) == 0)
                {
                    result = node.Attributes[index].Value;
                    break;
                }

            return result;
        }

        #endregion
    }
}
