// Stand-in for System.Management (WMI), which Mono leaves unimplemented. It holds only what
// C_JaltaTor calls: a logical disk's VolumeSerialNumber and Win32_Processor's ProcessorId, both read
// from this machine (/etc/machine-id, or the boot id where it has none, and /proc/cpuinfo).
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;

namespace System.Management
{
    public class ManagementBaseObject
    {
        internal readonly Dictionary<string, object> values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        /// <summary>
        /// An unknown property gives null here, whereas WMI throws ManagementException.
        /// </summary>
        public object this[string propertyName] { get { object v; return values.TryGetValue(propertyName, out v) ? v : null; } }

        public PropertyDataCollection Properties { get { return new PropertyDataCollection(values); } }
    }

    public class ManagementObject : ManagementBaseObject
    {
        private readonly string path;
        public ManagementObject(string path) { this.path = path; }

        public void Get()
        {
            if (path.StartsWith("win32_logicaldisk", StringComparison.OrdinalIgnoreCase))
            {
                string id = File.ReadAllText(File.Exists("/etc/machine-id") ? "/etc/machine-id" : "/proc/sys/kernel/random/boot_id").Trim();
                // Get fills only logical-disk paths, and the serial is the first eight characters
                // of the machine or boot id, not a disk's serial.
                values["VolumeSerialNumber"] = id.Substring(0, 8).ToUpperInvariant();
            }
        }
    }

    public class ManagementClass : ManagementObject
    {
        private readonly string className;
        public ManagementClass(string path) : base(path) { className = path; }

        public ManagementObjectCollection GetInstances()
        {
            var list = new List<ManagementBaseObject>();
            // Any class other than Win32_Processor gives no instances, and this one gives a single
            // instance.
            if (string.Equals(className, "Win32_Processor", StringComparison.OrdinalIgnoreCase))
            {
                var mo = new ManagementObject(className);
                mo.values["ProcessorId"] = ProcessorSignature(File.ReadAllText("/proc/cpuinfo"));
                list.Add(mo);
            }
            return new ManagementObjectCollection(list);
        }

        // The CPUID signature (family, model, stepping) of the first processor, as eight hex digits.
        private static string ProcessorSignature(string cpuinfo)
        {
            Func<string, int> field = name =>
            {
                Match m = Regex.Match(cpuinfo, "^" + name + @"\s*:\s*(\d+)", RegexOptions.Multiline);
                return m.Success ? int.Parse(m.Groups[1].Value) : 0;
            };
            int family = field("cpu family"), model = field("model"), stepping = field("stepping");
            // This gives eight hex digits where WMI's ProcessorId has sixteen. For example, family
            // 6, model 158 and stepping 10 give 000906EA.
            int signature = (family > 15 ? (family - 15) << 20 : 0) | ((model >> 4) << 16) | (Math.Min(family, 15) << 8) | ((model & 15) << 4) | stepping;
            return signature.ToString("X8");
        }
    }

    public class ManagementObjectCollection : IEnumerable
    {
        private readonly List<ManagementBaseObject> items;
        internal ManagementObjectCollection(List<ManagementBaseObject> items) { this.items = items; }

        public ManagementObjectEnumerator GetEnumerator() { return new ManagementObjectEnumerator(items); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

        public class ManagementObjectEnumerator : IEnumerator, IDisposable
        {
            private readonly List<ManagementBaseObject> items;
            private int at = -1;
            internal ManagementObjectEnumerator(List<ManagementBaseObject> items) { this.items = items; }

            public ManagementBaseObject Current { get { return items[at]; } }
            object IEnumerator.Current { get { return Current; } }
            public bool MoveNext() { return ++at < items.Count; }
            public void Reset() { at = -1; }
            public void Dispose() { }
        }
    }

    public class PropertyDataCollection
    {
        private readonly Dictionary<string, object> values;
        internal PropertyDataCollection(Dictionary<string, object> values) { this.values = values; }
        public PropertyData this[string propertyName] { get { object v; values.TryGetValue(propertyName, out v); return new PropertyData(v); } }
    }

    public class PropertyData
    {
        internal PropertyData(object value) { Value = value; }
        public object Value { get; private set; }
    }
}
