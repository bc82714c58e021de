// Stand-in for the Office core library (office.dll, Microsoft.Office.Core): a document's custom XML parts and the
// ribbon control size, the members 034_ExcelAddInVP and 028_SCPlugInMigration call. The parts are kept in memory;
// the Excel stand-in saves and opens them with its workbook files.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

namespace Microsoft.Office.Core
{
    public enum RibbonControlSize
    {
        RibbonControlSizeRegular = 0,
        RibbonControlSizeLarge = 1
    }

    /// <summary>One custom XML part of a document: its id ("{GUID}") and its XML text.</summary>
    public class CustomXMLPart
    {
        private readonly CustomXMLParts _owner;

        internal CustomXMLPart(CustomXMLParts owner, string id, string xml)
        {
            _owner = owner;
            Id = id;
            XML = xml;
            var doc = new XmlDocument();
            doc.LoadXml(xml); // Office refuses a part that is not well-formed XML
            NamespaceURI = doc.DocumentElement.NamespaceURI;
        }

        public string Id { get; }
        public string XML { get; }
        internal string NamespaceURI { get; }

        public void Delete() => _owner.Remove(this);
    }

    /// <summary>The custom XML parts of a document, or a selection of them (SelectByNamespace).</summary>
    public class CustomXMLParts : IEnumerable
    {
        private readonly List<CustomXMLPart> _parts = new List<CustomXMLPart>();
        private readonly CustomXMLParts _document; // the document's own collection, for a selection

        internal CustomXMLParts() => _document = this;

        private CustomXMLParts(CustomXMLParts document, IEnumerable<CustomXMLPart> parts)
        {
            _document = document;
            _parts.AddRange(parts);
        }

        public int Count => _parts.Count;

        public CustomXMLPart this[object Index] => _parts[Convert.ToInt32(Index) - 1];

        public CustomXMLPart Add(string XML = "", object SchemaCollection = null) =>
            AddPart("{" + Guid.NewGuid().ToString().ToUpperInvariant() + "}", XML);

        public CustomXMLPart SelectByID(string Id) => _parts.FirstOrDefault(p => p.Id == Id);

        public CustomXMLParts SelectByNamespace(string NamespaceURI) =>
            new CustomXMLParts(_document, _parts.Where(p => p.NamespaceURI == NamespaceURI));

        public IEnumerator GetEnumerator() => _parts.ToList().GetEnumerator();

        /// <summary>Adds a part under the id it had when its document was saved.</summary>
        internal CustomXMLPart AddPart(string id, string xml)
        {
            var part = new CustomXMLPart(_document, id, xml);
            _document._parts.Add(part);
            if (_document != this) _parts.Add(part);
            return part;
        }

        internal void Remove(CustomXMLPart part) => _parts.Remove(part);
    }
}
