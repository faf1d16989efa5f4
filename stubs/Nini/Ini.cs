// Stand-in for Nini.Ini (the Nini configuration library, not served by any registry): an INI document
// read for its sections and values, with the members the callers use. The file is parsed by the
// served package ini-parser-netstandard (namespace IniParser).
using System.IO;
using IniParser.Model;

namespace Nini.Ini
{
    public enum IniFileType { Standard = 0, PythonStyle = 1, SambaStyle = 2, MysqlStyle = 3, WindowsStyle = 4 }

    /// <summary>A section of an <see cref="IniDocument"/>.</summary>
    public class IniSection
    {
        private readonly SectionData _section;

        internal IniSection(SectionData section)
        {
            _section = section;
        }

        public string Name => _section.SectionName;

        /// <summary>The value of the key, or null when the section has no such key.</summary>
        public string GetValue(string key)
        {
            KeyData data = _section.Keys.GetKeyData(key);
            return data?.Value;
        }
    }

    /// <summary>The sections of an <see cref="IniDocument"/> by name.</summary>
    public class IniSectionCollection
    {
        private readonly IniData _data;

        internal IniSectionCollection(IniData data)
        {
            _data = data;
        }

        public int Count => _data.Sections.Count;

        /// <summary>The section of that name, or null.</summary>
        public IniSection this[string name]
        {
            get
            {
                SectionData section = _data.Sections.GetSectionData(name);
                return section == null ? null : new IniSection(section);
            }
        }
    }

    /// <summary>An INI file read into sections.</summary>
    public class IniDocument
    {
        public IniDocument(string filePath) : this(filePath, IniFileType.Standard)
        {
        }

        public IniDocument(string filePath, IniFileType type)
        {
            FileType = type;
            IniData data = Nini.Config.IniConfigSource.CreateParser().Parse(File.ReadAllText(filePath));
            Sections = new IniSectionCollection(data);
        }

        public IniFileType FileType { get; }

        public IniSectionCollection Sections { get; }
    }
}
