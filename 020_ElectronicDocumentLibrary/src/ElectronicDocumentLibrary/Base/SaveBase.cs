/*
 * Shared XML-writing helpers for the savers. A subclass fills FieldList with the fields of one
 * element, and WriteData turns each assigned field into an attribute. The two-argument overload
 * also creates that element under a parent, in the URI namespace. BuildNameSpace adds the
 * namespace declaration and the schema-location attribute to a node. FieldList is shared by every
 * element, so it must be refilled before each WriteData call.
 */
using System;
using System.Collections.Generic;
using System.Xml;

namespace ElectronicDocumentLibrary.Base
{
    public abstract class SaveBase
    {
        protected readonly XmlDocument XmlDocument;
        protected List<FieldBase> FieldList;
        protected string URI;
        protected readonly NameSpaceDefinition NameSpaceDefinition;

        protected XmlNode WriteData(XmlNode nodeParent, string nodeName)
        {
            return WriteData(nodeParent, nodeName, URI);
        }
        
        /// <summary>
        /// Unassigned fields are skipped, so an element whose fields are all empty gets no
        /// attributes. Each attribute is named by the field's TagName and holds its AsXML text.
        /// </summary>
        protected void WriteData(XmlNode node)
        {
            foreach (FieldBase field in FieldList)
            {
                if(!field.IsAssigned)
                    continue;

                //Creo un atributo
                XmlAttribute xmlAttr = node.OwnerDocument.CreateAttribute(field.TagName);
                xmlAttr.Value = field.AsXML();
                node.Attributes.Append(xmlAttr);
            }
        }

        protected void WriteAttribute(XmlNode node, string attributeName, string attributeValue)
        {
            XmlAttribute xmlAttr = node.OwnerDocument.CreateAttribute(attributeName);
            xmlAttr.Value = attributeValue;
            node.Attributes.Append(xmlAttr);
        }

        protected virtual void BuildNameSpace(XmlNode node)
        {
            XmlAttribute xmlAttribute = null;
            //Agrego el NameSpace
            if (NameSpaceDefinition.NameSpace.IsAssigned)
            {
                WriteAttribute(node, NameSpaceDefinition.NameSpace.Value, NameSpaceDefinition.NameSpaceValue.Value);
            }

            //Busco el Schema
            if (NameSpaceDefinition.SchemaLocation.IsAssigned)
            {
                //Verificar si ya hay un atributo con ese nombre
                for (int indexAttribute = 0; indexAttribute < node.Attributes.Count; indexAttribute++)
                {
                    // When several attributes match, the loop keeps the last one.
                    if (node.Attributes[indexAttribute].Name == NameSpaceDefinition.SchemaLocation.TagName)
                        xmlAttribute = node.Attributes[indexAttribute];
                }
                //Verificar si existe después de obtener Name y Schema
                if (xmlAttribute != null)
                {
                    // A schema-location attribute that already exists gets the new value appended
                    // after a single space, so repeated calls lengthen one attribute instead of
                    // adding a duplicate.
                    xmlAttribute.Value = xmlAttribute.Value + ' ' + NameSpaceDefinition.SchemaLocation.Value;
                }
                else
                {
                    // The tag name must contain ':'. It is split into prefix and local name, and
                    // the attribute is created in the XML Schema instance namespace.
                    string[] xsiTag = NameSpaceDefinition.SchemaLocation.TagName.Split(':');
                    xmlAttribute = node.OwnerDocument.CreateAttribute(xsiTag[0], xsiTag[1], System.Xml.Schema.XmlSchema.InstanceNamespace);
                    xmlAttribute.Value = NameSpaceDefinition.SchemaLocation.Value;
                    node.Attributes.Append(xmlAttribute);
                }
            }
        }

        private XmlNode WriteData(XmlNode nodeParent, string nodeName, string uri)
        {
            // An empty FieldList returns null without creating the element, so a caller that uses
            // the result as a parent must have filled the list first.
            if (FieldList.Count == 0)
                return null;
            XmlNode nodeData = nodeParent.OwnerDocument.CreateElement(nodeName, uri);
            nodeParent.AppendChild(nodeData);
            WriteData(nodeData);

            return nodeData;
        }

        protected SaveBase()
        {
            XmlDocument = new XmlDocument();
            XmlDocument.PreserveWhitespace = false;
            FieldList = new List<FieldBase>(5);
            NameSpaceDefinition = NameSpaceDefinition.NewEntity();
            URI = string.Empty;
        }
    }
}
