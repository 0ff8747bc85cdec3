// Stand-in for the .NET Framework's System.Management (WMI client API, System.Management.dll), which
// Mono only stubs (every call throws NotImplementedException). It holds only the types and members that
// 006 FldRight, 009 LicenseModule and 011 BraneRix use. Instances of the Win32_ classes they query are
// built from this Linux machine by Win32Provider (Win32Provider.cs); Win32_Share.Create/SetShareInfo
// record the share in a file (see Win32Provider.SharesFile).
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace System.Management
{
    public class ManagementException : SystemException
    {
        public ManagementException(string message) : base(message) { }
    }

    public class ObjectGetOptions { }
    public class InvokeMethodOptions { }

    public class ObjectQuery
    {
        public ObjectQuery() { }
        public ObjectQuery(string query) { QueryString = query; }
        public virtual string QueryString { get; set; }
    }

    public class SelectQuery : ObjectQuery
    {
        // Like WMI: the argument is either a WQL "SELECT ..." text or a class name.
        public SelectQuery(string queryOrClassName)
        {
            if (queryOrClassName.TrimStart().StartsWith("select", StringComparison.OrdinalIgnoreCase))
                QueryString = queryOrClassName;
            else
                ClassName = queryOrClassName;
        }
        public string ClassName { get; set; }
        public override string QueryString
        {
            get { return base.QueryString ?? "select * from " + ClassName; }
            set { base.QueryString = value; }
        }
    }

    public class ManagementPath
    {
        static readonly Regex Syntax = new Regex(@"^(?:\\\\[^\\]+\\)?(?:[\w\\]+:)?(?<cls>\w+)(?:\.(?<keys>.+))?$");
        static readonly Regex Key = new Regex(@"(?<k>\w+)\s*=\s*(?:""(?<v>(?:[^""\\]|\\.)*)""|'(?<v>(?:[^'\\]|\\.)*)'|(?<v>[^,]+))");
        internal readonly Dictionary<string, string> Keys = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public ManagementPath() { Path = ""; }
        public ManagementPath(string path)
        {
            Path = path;
            var m = Syntax.Match(path.Trim());
            if (!m.Success) throw new ManagementException("Invalid object path");
            ClassName = m.Groups["cls"].Value;
            foreach (Match k in Key.Matches(m.Groups["keys"].Value))
                Keys[k.Groups["k"].Value] = Regex.Replace(k.Groups["v"].Value, @"\\(.)", "$1");
        }
        public string Path { get; set; }
        public string ClassName { get; private set; }
        public bool IsInstance { get { return Keys.Count > 0; } }
        public override string ToString() { return Path; }
    }

    public class ManagementBaseObject : IDisposable
    {
        internal readonly Dictionary<string, object> Props = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        internal virtual void EnsureLoaded() { }

        public object this[string propertyName]
        {
            get
            {
                EnsureLoaded();
                object v;
                if (!Props.TryGetValue(propertyName, out v)) throw new ManagementException("Not found");
                return v;
            }
            set { Props[propertyName] = value; }
        }

        /// <summary>
        /// Nothing is released here, while the library's Dispose frees the underlying WMI object.
        /// </summary>
        public void Dispose() { }
    }

    public class ManagementObject : ManagementBaseObject
    {
        bool loaded;
        public ManagementObject() : this(new ManagementPath(), null) { }
        public ManagementObject(string path) : this(new ManagementPath(path), null) { }
        public ManagementObject(ManagementPath path, ObjectGetOptions options) { Path = path ?? new ManagementPath(); }

        public ManagementPath Path { get; set; }

        internal override void EnsureLoaded() { if (!loaded && Path.IsInstance) Get(); }

        // Binds to the instance named by Path and reads its properties.
        public void Get()
        {
            // With no keys in Path this binds to the first instance of the class, while WMI would
            // read the class definition itself.
            var found = Win32Provider.Instances(Path.ClassName).FirstOrDefault(o =>
                Path.Keys.All(k => string.Equals(Convert.ToString(o.Props.ContainsKey(k.Key) ? o.Props[k.Key] : null), k.Value, StringComparison.OrdinalIgnoreCase)));
            if (found == null) throw new ManagementException("Not found");
            foreach (var p in found.Props) Props[p.Key] = p.Value;
            loaded = true;
        }

        public ManagementBaseObject GetMethodParameters(string methodName)
        {
            var inParams = new ManagementBaseObject();
            foreach (var name in Win32Provider.MethodParameters(Path.ClassName, methodName)) inParams[name] = null;
            return inParams;
        }

        public ManagementBaseObject InvokeMethod(string methodName, ManagementBaseObject inParameters, InvokeMethodOptions options)
        {
            var outParams = new ManagementBaseObject();
            outParams["ReturnValue"] = Win32Provider.Invoke(this, methodName, inParameters ?? new ManagementBaseObject());
            return outParams;
        }

        // The arguments are matched to the method's in-parameters by position; returns ReturnValue.
        public object InvokeMethod(string methodName, object[] args)
        {
            var inParams = GetMethodParameters(methodName);
            var names = Win32Provider.MethodParameters(Path.ClassName, methodName);
            for (int i = 0; args != null && i < args.Length && i < names.Length; i++) inParams[names[i]] = args[i];
            return Win32Provider.Invoke(this, methodName, inParams);
        }
    }

    public class ManagementClass : ManagementObject
    {
        public ManagementClass(string path) : base(new ManagementPath(path), null) { }
        public ManagementClass(ManagementPath path, ObjectGetOptions options) : base(path, options) { }

        public ManagementObjectCollection GetInstances()
        {
            return new ManagementObjectCollection(Win32Provider.Instances(Path.ClassName));
        }
    }

    public class ManagementObjectCollection : ICollection, IDisposable
    {
        readonly List<ManagementObject> items;
        internal ManagementObjectCollection(List<ManagementObject> items) { this.items = items; }
        public int Count { get { return items.Count; } }
        public bool IsSynchronized { get { return false; } }
        public object SyncRoot { get { return this; } }
        public void CopyTo(Array array, int index) { ((ICollection)items).CopyTo(array, index); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
        public void Dispose() { }
    }

    public class ManagementObjectSearcher
    {
        static readonly Regex Select = new Regex(@"^\s*select\s+\*\s+from\s+(\w+)\s*$", RegexOptions.IgnoreCase);
        public ManagementObjectSearcher(string queryString) : this(new ObjectQuery(queryString)) { }
        public ManagementObjectSearcher(ObjectQuery query) { Query = query; }
        public ObjectQuery Query { get; set; }

        // Only "SELECT * FROM <class>" is answered (all the callers ask).
        public ManagementObjectCollection Get()
        {
            var m = Select.Match(Query.QueryString);
            if (!m.Success) throw new ManagementException("Invalid query");
            return new ManagementObjectCollection(Win32Provider.Instances(m.Groups[1].Value));
        }
    }
}
