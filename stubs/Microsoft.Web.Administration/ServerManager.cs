// Stand-in for Microsoft.Web.Administration (the IIS configuration API; IIS can't be had here).
// It holds only what 023 GENNECTXFileBank calls. The "IIS configuration" it shows is one FTP site,
// named by appSetting "ftpSiteName", whose ftpServer/logFile directory is the FTP log folder that
// appSetting "logPathInfo" names (that file's first line, as 023's IisLogManager reads it).
// FlushLog checks that folder: here the W3C log files are written straight to it (by hand or by the
// FTP server in use), so nothing is buffered.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class ServerManager : IDisposable
    {
        public Configuration GetApplicationHostConfiguration()
        {
            string logDir = "";
            string info = ConfigurationManager.AppSettings["logPathInfo"];
            if (!string.IsNullOrEmpty(info) && File.Exists(info)) logDir = (File.ReadLines(info).FirstOrDefault() ?? "").Trim();

            var logFile = new ConfigurationElement("logFile");
            logFile.Attributes["directory"] = logDir;
            var ftpServer = new ConfigurationElement("ftpServer");
            ftpServer.Children.Add(logFile);
            ftpServer.Methods.Add(new ConfigurationMethod("FlushLog", () =>
            {
                if (!Directory.Exists(logDir)) throw new DirectoryNotFoundException("FTP log folder not found: " + logDir);
            }));
            var site = new ConfigurationElement("site");
            site.Attributes["name"] = ConfigurationManager.AppSettings["ftpSiteName"];
            site.Children.Add(ftpServer);

            var sites = new ConfigurationSection("sites");
            sites.Collection.Add(site);
            var config = new Configuration();
            config.Sections["system.applicationHost/sites"] = sites;
            return config;
        }

        public void Dispose() { }
    }

    public sealed class Configuration
    {
        internal readonly Dictionary<string, ConfigurationSection> Sections = new Dictionary<string, ConfigurationSection>(StringComparer.OrdinalIgnoreCase);

        public ConfigurationSection GetSection(string sectionPath)
        {
            ConfigurationSection section;
            if (!Sections.TryGetValue(sectionPath, out section)) throw new ArgumentException("Unknown section: " + sectionPath);
            return section;
        }
    }

    public class ConfigurationElement
    {
        internal readonly Dictionary<string, object> Attributes = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        internal readonly List<ConfigurationElement> Children = new List<ConfigurationElement>();

        internal ConfigurationElement(string tagName)
        {
            ElementTagName = tagName;
            Methods = new ConfigurationMethodCollection();
        }

        public string ElementTagName { get; private set; }
        public ConfigurationMethodCollection Methods { get; private set; }

        public object GetAttributeValue(string attributeName)
        {
            object value;
            return Attributes.TryGetValue(attributeName, out value) ? value : null;
        }

        public ConfigurationElement GetChildElement(string elementName)
        {
            ConfigurationElement child = Children.Find(c => string.Equals(c.ElementTagName, elementName, StringComparison.OrdinalIgnoreCase));
            if (child == null) throw new ArgumentException("Unknown element: " + elementName);
            return child;
        }
    }

    public sealed class ConfigurationSection : ConfigurationElement
    {
        internal readonly ConfigurationElementCollection Collection = new ConfigurationElementCollection();

        internal ConfigurationSection(string tagName) : base(tagName) { }

        public ConfigurationElementCollection GetCollection()
        {
            return Collection;
        }
    }

    public sealed class ConfigurationElementCollection : IEnumerable
    {
        private readonly List<ConfigurationElement> mItems = new List<ConfigurationElement>();

        internal void Add(ConfigurationElement element)
        {
            mItems.Add(element);
        }

        public IEnumerator GetEnumerator()
        {
            return mItems.GetEnumerator();
        }
    }

    public sealed class ConfigurationMethodCollection
    {
        private readonly List<ConfigurationMethod> mItems = new List<ConfigurationMethod>();

        internal void Add(ConfigurationMethod method)
        {
            mItems.Add(method);
        }

        public ConfigurationMethod this[string name]
        {
            get
            {
                ConfigurationMethod method = mItems.Find(m => string.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase));
                if (method == null) throw new ArgumentException("Unknown method: " + name);
                return method;
            }
        }
    }

    public sealed class ConfigurationMethod
    {
        private readonly Action mRun;

        internal ConfigurationMethod(string name, Action run)
        {
            Name = name;
            mRun = run;
        }

        public string Name { get; private set; }

        public ConfigurationMethodInstance CreateInstance()
        {
            return new ConfigurationMethodInstance(mRun);
        }
    }

    public sealed class ConfigurationMethodInstance
    {
        private readonly Action mRun;

        internal ConfigurationMethodInstance(Action run)
        {
            mRun = run;
        }

        public void Execute()
        {
            mRun();
        }
    }
}
