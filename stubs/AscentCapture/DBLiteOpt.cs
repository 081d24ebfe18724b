// Stand-in for the capture host's data-element API (DBLiteOpt): each element is an element of the stand-in's own plain XML,
// its attributes are the element's attributes, and collections are 1-based as the callers index them.
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Xml;

namespace DBLiteOpt
{
    public class ACDataElement
    {
        internal readonly XmlElement Node;

        public ACDataElement(XmlElement node) { Node = node; }

        /// <summary>The attribute's text, "" when the element has no such attribute.</summary>
        [IndexerName("AttributeValue")]
        public string this[string name]
        {
            get { return Node.GetAttribute(name); }
            set { Node.SetAttribute(name, value); }
        }

        /// <summary>The first child element of that name, or null.</summary>
        public ACDataElement FindChildElementByName(string name)
        {
            var children = FindChildElementsByName(name);
            return children.Count > 0 ? children[1] : null;
        }

        public ACDataElementCollection FindChildElementsByName(string name)
        {
            var found = new List<ACDataElement>();
            foreach (XmlNode child in Node.ChildNodes)
                if (child is XmlElement element && element.Name == name) found.Add(new ACDataElement(element));
            return new ACDataElementCollection(found);
        }

        public ACDataElement CreateChildElement(string name)
        {
            return new ACDataElement((XmlElement)Node.AppendChild(Node.OwnerDocument.CreateElement(name)));
        }
    }

    public class ACDataElementCollection
    {
        private readonly List<ACDataElement> items;

        internal ACDataElementCollection(List<ACDataElement> items) { this.items = items; }

        public int Count => items.Count;

        public ACDataElement this[int index] => items[index - 1];
    }
}
