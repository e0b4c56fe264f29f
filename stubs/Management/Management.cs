// Stand-in for WMI (Windows Management Instrumentation), which Mono can't query: the System.Management
// classes that BrireTo calls, with only the members that it calls. BrireTo's query is the
// Win32_LogicalDisk list of removable drives, where it looks for its USB dongle, a device. This
// machine has no removable drive, so every query answers with no objects.
using System.Collections.Generic;

namespace System.Management
{
    public class ManagementObject
    {
        private readonly Dictionary<string, object> properties = new Dictionary<string, object>();

        public object this[string propertyName] { get { return properties[propertyName]; } }
    }

    public class ManagementObjectSearcher
    {
        public ManagementObjectSearcher(string queryString) { }

        public List<ManagementObject> Get() { return new List<ManagementObject>(); }
    }
}
