// Stand-in for Nini.Config (the Nini configuration library, not served by any registry): the INI
// configuration source with the members the callers use. Reading and writing the file is done by the
// served package ini-parser-netstandard (namespace IniParser).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using IniParser.Model;
using IniParser.Model.Configuration;
using IniParser.Parser;

namespace Nini.Config
{
    /// <summary>One section of a configuration source.</summary>
    public interface IConfig
    {
        string Name { get; }
        string GetString(string key);
        string GetString(string key, string defaultValue);
        int GetInt(string key, int defaultValue);
        void Set(string key, object value);
        void Remove(string key);
    }

    /// <summary>A section of an <see cref="IniConfigSource"/>.</summary>
    public class IniConfig : IConfig
    {
        private readonly IniConfigSource _source;
        private readonly SectionData _section;

        internal IniConfig(IniConfigSource source, SectionData section)
        {
            _source = source;
            _section = section;
        }

        public string Name => _section.SectionName;

        private KeyData Find(string key)
        {
            StringComparison cmp = _source.CaseSensitive ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            return _section.Keys.FirstOrDefault(k => string.Equals(k.KeyName, key, cmp));
        }

        public string GetString(string key)
        {
            return Find(key)?.Value;
        }

        public string GetString(string key, string defaultValue)
        {
            KeyData data = Find(key);
            return data == null ? defaultValue : data.Value;
        }

        public int GetInt(string key, int defaultValue)
        {
            KeyData data = Find(key);
            return data == null ? defaultValue : Convert.ToInt32(data.Value, CultureInfo.InvariantCulture);
        }

        public void Set(string key, object value)
        {
            string text = value == null ? string.Empty : value.ToString();
            KeyData data = Find(key);
            if (data != null) data.Value = text;
            else _section.Keys.AddKey(key, text);
        }

        public void Remove(string key)
        {
            KeyData data = Find(key);
            if (data != null) _section.Keys.RemoveKey(data.KeyName);
        }
    }

    /// <summary>The sections of an <see cref="IniConfigSource"/>, by position and by name.</summary>
    public class ConfigCollection : IEnumerable<IConfig>
    {
        private readonly IniConfigSource _source;

        internal ConfigCollection(IniConfigSource source)
        {
            _source = source;
        }

        private List<IConfig> All => _source.Data.Sections.Select(s => (IConfig)new IniConfig(_source, s)).ToList();

        public int Count => _source.Data.Sections.Count;

        public IConfig this[int index] => All[index];

        /// <summary>The section of that name, or null.</summary>
        public IConfig this[string name]
        {
            get
            {
                StringComparison cmp = _source.CaseSensitive ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
                return All.FirstOrDefault(c => string.Equals(c.Name, name, cmp));
            }
        }

        public IConfig Add(string name)
        {
            _source.Data.Sections.AddSection(name);
            return this[name];
        }

        public IEnumerator<IConfig> GetEnumerator() => All.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>An INI file as a configuration source.</summary>
    public class IniConfigSource
    {
        private string _savePath;

        public IniConfigSource()
        {
            Data = new IniData();
            Configs = new ConfigCollection(this);
        }

        public IniConfigSource(string filePath) : this()
        {
            Load(filePath);
        }

        internal IniData Data { get; private set; }

        public ConfigCollection Configs { get; }

        public bool CaseSensitive { get; set; } = true;

        internal static IniDataParser CreateParser()
        {
            IniParserConfiguration config = new IniParserConfiguration
            {
                AllowDuplicateKeys = true,
                OverrideDuplicateKeys = true,
                AllowDuplicateSections = true,
                AllowKeysWithoutSection = true,
                SkipInvalidLines = true,
                ThrowExceptionsOnError = true,
                AssigmentSpacer = " ",
            };
            return new IniDataParser(config);
        }

        public void Load(string filePath)
        {
            Data = CreateParser().Parse(File.ReadAllText(filePath));
            _savePath = filePath;
        }

        public void Save()
        {
            Save(_savePath);
        }

        public void Save(string filePath)
        {
            File.WriteAllText(filePath, Data.ToString());
            _savePath = filePath;
        }
    }
}
