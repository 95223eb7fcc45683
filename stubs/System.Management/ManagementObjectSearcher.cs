// Stand-in for WMI's System.Management, only the members that Me_UIEnumeratePorts calls. Mono's
// System.Management throws NotImplementedException and WMI is a Windows service, so the port dialog
// listed nothing. Win32_SerialPort and Win32_PnpEntity are both answered from what Mono's SerialPort
// opens for "COM<n>": the entry COM<n> in the working folder, a link to the serial device.
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;

namespace System.Management
{
    public class EnumerationOptions
    {
        public bool EnsureLocatable { get; set; }
    }

    public class ManagementObjectSearcher
    {
        readonly string query;

        public ManagementObjectSearcher(string queryString) : this(@"root\cimv2", queryString) { }

        public ManagementObjectSearcher(string scope, string queryString)
        {
            query = queryString;
        }

        public EnumerationOptions Options { get; } = new EnumerationOptions();

        public ManagementObjectCollection Get()
        {
            if (!Regex.IsMatch(query, @"^\s*select\s+\*\s+from\s+(Win32_SerialPort|Win32_PnpEntity)\s*$", RegexOptions.IgnoreCase))
                throw new NotSupportedException("Query not supported: " + query);
            var ports = new List<KeyValuePair<int, ManagementObject>>();
            foreach (var entry in Directory.GetFileSystemEntries(Directory.GetCurrentDirectory(), "COM*"))
            {
                var name = Path.GetFileName(entry);
                if (!Regex.IsMatch(name, "^COM[0-9]+$")) continue;
                var description = ReadLink(entry) ?? entry;
                var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase)
                {
                    { "Name", description + " (" + name + ")" },
                    { "Description", description },
                    { "DeviceID", Resolve(entry) },
                    { "Status", "OK" },
                };
                ports.Add(new KeyValuePair<int, ManagementObject>(int.Parse(name.Substring(3)), new ManagementObject(values)));
            }
            return new ManagementObjectCollection(ports.OrderBy(p => p.Key).Select(p => p.Value).ToList());
        }

        // Follows the chain of links to the device path, which may be missing.
        static string Resolve(string path)
        {
            for (int hops = 0; hops < 40; hops++)
            {
                var target = ReadLink(path);
                if (target == null) break;
                path = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(path), target));
            }
            return path;
        }

        static string ReadLink(string path)
        {
            var buffer = new byte[4096];
            long length = readlink(path, buffer, (IntPtr)buffer.Length).ToInt64();
            return length < 0 ? null : Encoding.UTF8.GetString(buffer, 0, (int)length);
        }

        [DllImport("libc")]
        static extern IntPtr readlink(string path, byte[] buffer, IntPtr size);
    }

    public class ManagementObjectCollection : IEnumerable<ManagementObject>
    {
        readonly List<ManagementObject> objects;

        internal ManagementObjectCollection(List<ManagementObject> objects)
        {
            this.objects = objects;
        }

        public IEnumerator<ManagementObject> GetEnumerator() => objects.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class ManagementObject
    {
        internal ManagementObject(Dictionary<string, object> values)
        {
            Properties = new PropertyDataCollection(values);
        }

        public PropertyDataCollection Properties { get; }
    }

    public class PropertyDataCollection
    {
        readonly Dictionary<string, object> values;

        internal PropertyDataCollection(Dictionary<string, object> values)
        {
            this.values = values;
        }

        public PropertyData this[string propertyName] => new PropertyData(values[propertyName]);
    }

    public class PropertyData
    {
        internal PropertyData(object value)
        {
            Value = value;
        }

        public object Value { get; }
    }
}
