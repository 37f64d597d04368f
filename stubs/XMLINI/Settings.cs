// Stand-in for the XMLINI library: INI-style sections and keys kept in an XML file (idprofile.xml).
using System.IO;
using System.Xml;

namespace XMLINI
{
    public class Settings
    {
        private readonly string path;
        private readonly XmlDocument doc = new XmlDocument();

        public Settings(string path)
        {
            this.path = path;
            if (File.Exists(path))
                doc.Load(path);
            else
                doc.AppendChild(doc.CreateElement("Settings"));
        }

        public string ReadString(string section, string key, string defaultValue)
        {
            XmlElement entry = Find(section, key, false);
            return entry == null ? defaultValue : entry.GetAttribute("value");
        }

        public void WriteString(string section, string key, string value)
        {
            Find(section, key, true).SetAttribute("value", value ?? "");
        }

        public void Save()
        {
            doc.Save(path);
        }

        private XmlElement Find(string section, string key, bool create)
        {
            XmlElement root = doc.DocumentElement;
            XmlElement sectionNode = null;
            foreach (XmlElement e in root.SelectNodes("Section"))
                if (e.GetAttribute("name") == section) { sectionNode = e; break; }
            if (sectionNode == null)
            {
                if (!create) return null;
                sectionNode = doc.CreateElement("Section");
                sectionNode.SetAttribute("name", section);
                root.AppendChild(sectionNode);
            }
            foreach (XmlElement e in sectionNode.SelectNodes("Key"))
                if (e.GetAttribute("name") == key) return e;
            if (!create) return null;
            XmlElement keyNode = doc.CreateElement("Key");
            keyNode.SetAttribute("name", key);
            sectionNode.AppendChild(keyNode);
            return keyNode;
        }
    }
}
