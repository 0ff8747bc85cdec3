// Part of the System.Management stand-in (see Management.cs): answers the WMI Win32_ classes from this
// Linux machine (/proc, /sys, /etc, the network interfaces) and records Win32_Share shares in a file.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;
using System.Text;

namespace System.Management
{
    internal static class Win32Provider
    {
        // Shares made by Win32_Share.Create: one tab-separated line each (Name, Path, Description, Type,
        // MaximumAllowed, Access). File: $WMI_SHARES_FILE, else ~/.wmi-standin/Win32_Share.tsv.
        internal static string SharesFile
        {
            get
            {
                return Environment.GetEnvironmentVariable("WMI_SHARES_FILE") ?? Path.Combine(
                    Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".wmi-standin", "Win32_Share.tsv");
            }
        }

        static string Read(string file)
        {
            try { return File.ReadAllText(file).Trim(); } catch (Exception) { return null; }
        }

        static ManagementObject Make(string cls, params object[] nameValues)
        {
            var o = new ManagementObject(new ManagementPath(cls), null);
            // Each instance carries only the properties named here, so reading any other gives
            // ManagementException, while a real WMI instance has every property of its class, null
            // when unset.
            for (int i = 0; i < nameValues.Length; i += 2) o[(string)nameValues[i]] = nameValues[i + 1];
            return o;
        }

        internal static List<ManagementObject> Instances(string cls)
        {
            switch (cls.ToLowerInvariant())
            {
                case "win32_operatingsystem": return new List<ManagementObject> { OperatingSystem() };
                case "win32_computersystem": return new List<ManagementObject> { ComputerSystem() };
                case "win32_processor": return Processors();
                case "win32_baseboard":
                    return new List<ManagementObject> { Make("Win32_BaseBoard", "Name", "Base Board",
                        "SerialNumber", Read("/sys/class/dmi/id/board_serial") ?? "") };
                // Only drive C: is listed, while WMI gives one instance per logical drive.
                case "win32_logicaldisk": return new List<ManagementObject> { LogicalDiskC() };
                case "win32_networkadapterconfiguration": return Adapters();
                default: throw new ManagementException("Invalid class");
            }
        }

        // The device of the root file system. mountinfo: "id parent maj:min root mountpoint options ... - fstype source superoptions"
        static string RootDevice()
        {
            foreach (var line in File.ReadAllLines("/proc/self/mountinfo"))
            {
                var f = line.Split(' ');
                if (f.Length > 4 && f[4] == "/") return line.Substring(line.IndexOf(" - ") + 3).Split(' ')[1];
            }
            return "";
        }

        static ManagementObject OperatingSystem()
        {
            var release = (Read("/etc/os-release") ?? "").Split('\n').FirstOrDefault(l => l.StartsWith("PRETTY_NAME="));
            var caption = release == null ? "Linux" : release.Substring(12).Trim('"');
            // Name keeps WMI's caption|Windows folder|boot device layout, with / and the root file
            // system's device in place of the Windows ones, and WindowsDirectory is / rather than
            // a Windows folder.
            return Make("Win32_OperatingSystem", "Name", caption + "|/|" + RootDevice(),
                "Version", Read("/proc/sys/kernel/osrelease") ?? Environment.OSVersion.Version.ToString(),
                "CSName", Environment.MachineName, "WindowsDirectory", "/", "OSArchitecture", Environment.Is64BitOperatingSystem ? "64-bit" : "32-bit");
        }

        static ManagementObject ComputerSystem()
        {
            var mem = File.ReadAllLines("/proc/meminfo").First(l => l.StartsWith("MemTotal:"));
            ulong kb = ulong.Parse(mem.Substring(9).Trim().Split(' ')[0]);
            var arch = Read("/proc/sys/kernel/arch") ?? (Environment.Is64BitOperatingSystem ? "x86_64" : "i686");
            var type = arch == "x86_64" ? "x64-based PC" : arch == "aarch64" ? "ARM64-based PC" : "X86-based PC";
            return Make("Win32_ComputerSystem", "Name", Environment.MachineName,
                "Manufacturer", Read("/sys/class/dmi/id/sys_vendor") ?? "", "Model", Read("/sys/class/dmi/id/product_name") ?? "",
                "SystemType", type, "TotalPhysicalMemory", kb * 1024);
        }

        // One instance per physical package. ProcessorId as Windows reports it: CPUID(1) EDX feature bits
        // then EAX signature, rebuilt from the family/model/stepping and flags in /proc/cpuinfo.
        static readonly string[] EdxFlags = { "fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "", "sep",
            "mtrr", "pge", "mca", "cmov", "pat", "pse36", "pn", "clflush", "", "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss",
            "ht", "tm", "ia64", "pbe" };

        static List<ManagementObject> Processors()
        {
            var list = new List<ManagementObject>();
            var seen = new HashSet<string>();
            foreach (var block in File.ReadAllText("/proc/cpuinfo").Split(new[] { "\n\n" }, StringSplitOptions.RemoveEmptyEntries))
            {
                var d = new Dictionary<string, string>();
                foreach (var line in block.Split('\n'))
                {
                    int c = line.IndexOf(':');
                    if (c > 0) d[line.Substring(0, c).Trim()] = line.Substring(c + 1).Trim();
                }
                string pid;
                if (!d.ContainsKey("processor") || !seen.Add(d.TryGetValue("physical id", out pid) ? pid : "0")) continue;
                string id = "";
                if (d.ContainsKey("cpu family") && d.ContainsKey("model") && d.ContainsKey("stepping"))
                {
                    int fam = int.Parse(d["cpu family"]), model = int.Parse(d["model"]), step = int.Parse(d["stepping"]);
                    uint eax = (uint)(step | (model & 0xF) << 4 | Math.Min(fam, 15) << 8
                        | ((fam == 6 || fam >= 15) ? model >> 4 : 0) << 16 | (fam >= 15 ? fam - 15 : 0) << 20);
                    var flags = new HashSet<string>((d.ContainsKey("flags") ? d["flags"] : "").Split(' '));
                    uint edx = 0;
                    for (int b = 0; b < 32; b++) if (EdxFlags[b] != "" && flags.Contains(EdxFlags[b])) edx |= 1u << b;
                    id = edx.ToString("X8") + eax.ToString("X8");
                }
                string name;
                list.Add(Make("Win32_Processor", "ProcessorId", id, "Name", d.TryGetValue("model name", out name) ? name : ""));
            }
            return list;
        }

        // Drive C: is the root file system. Its serial is the first 4 bytes of the ext2/3/4 UUID read from
        // the superblock when the device can be read, else the first 8 hex digits of /etc/machine-id.
        static ManagementObject LogicalDiskC()
        {
            string serial = null;
            try
            {
                using (var fs = File.OpenRead(RootDevice()))
                {
                    var sb = new byte[1024];
                    fs.Seek(1024, SeekOrigin.Begin);
                    if (fs.Read(sb, 0, 1024) == 1024 && sb[0x38] == 0x53 && sb[0x39] == 0xEF)
                        serial = BitConverter.ToString(sb, 0x68, 4).Replace("-", "");
                }
            }
            catch (Exception) { }
            if (serial == null) serial = (Read("/etc/machine-id") ?? "00000000").Substring(0, 8).ToUpperInvariant();
            return Make("Win32_LogicalDisk", "DeviceID", "C:", "VolumeSerialNumber", serial);
        }

        // One instance per network interface except loopback, in ifindex order. MacAddress as WMI writes it
        // ("02:FC:00:00:00:01", null without one); IPEnabled when the interface has an IP address.
        static List<ManagementObject> Adapters()
        {
            var withIp = new HashSet<string>(NetworkInterface.GetAllNetworkInterfaces()
                .Where(n => n.GetIPProperties().UnicastAddresses.Count > 0).Select(n => n.Name));
            var list = new List<ManagementObject>();
            foreach (var dir in Directory.GetDirectories("/sys/class/net").OrderBy(d => int.Parse(Read(d + "/ifindex") ?? "0")))
            {
                if (Read(dir + "/type") == "772") continue;
                var mac = (Read(dir + "/address") ?? "").ToUpperInvariant();
                list.Add(Make("Win32_NetworkAdapterConfiguration", "MACAddress", mac.Length == 17 && mac != "00:00:00:00:00:00" ? mac : null,
                    "IPEnabled", withIp.Contains(Path.GetFileName(dir))));
            }
            return list;
        }

        /// <summary>
        /// Only Win32_Share's Create and SetShareInfo can be called, so WMI's other methods, such
        /// as Win32_Share.Delete, give ManagementException here.
        /// </summary>
        static readonly Dictionary<string, string[]> Methods = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase)
        {
            { "Win32_Share.Create", new[] { "Path", "Name", "Type", "MaximumAllowed", "Description", "Password", "Access" } },
            { "Win32_Share.SetShareInfo", new[] { "MaximumAllowed", "Description", "Access" } },
        };

        internal static string[] MethodParameters(string cls, string method)
        {
            string[] names;
            if (!Methods.TryGetValue(cls + "." + method, out names)) throw new ManagementException("Method not found");
            return names;
        }

        // Win32_Share return values: 0 success, 21 invalid parameter, 22 duplicate share,
        // 24 unknown device or directory, 25 net name not found.
        internal static uint Invoke(ManagementObject target, string method, ManagementBaseObject p)
        {
            MethodParameters(target.Path.ClassName, method);
            var file = SharesFile;
            var lines = File.Exists(file) ? File.ReadAllLines(file).ToList() : new List<string>();
            Func<string, int> find = n => lines.FindIndex(l => string.Equals(l.Split('\t')[0], n, StringComparison.OrdinalIgnoreCase));
            Func<string, string> text = n => Convert.ToString(p.Props.ContainsKey(n) ? p.Props[n] : null).Replace('\t', ' ').Replace('\n', ' ');
            if (method.Equals("Create", StringComparison.OrdinalIgnoreCase))
            {
                if (text("Name") == "" || text("Path") == "") return 21;
                if (!Directory.Exists(text("Path"))) return 24;
                if (find(text("Name")) >= 0) return 22;
                lines.Add(string.Join("\t", text("Name"), text("Path"), text("Description"), text("Type"), text("MaximumAllowed"), Access(p)));
            }
            else
            {
                string name;
                int i = target.Path.Keys.TryGetValue("Name", out name) ? find(name) : -1;
                if (i < 0) return 25;
                var f = lines[i].Split('\t');
                lines[i] = string.Join("\t", f[0], f[1], text("Description"), f[3], text("MaximumAllowed"), Access(p));
            }
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
            File.WriteAllLines(file, lines);
            return 0;
        }

        // A Win32_SecurityDescriptor's DACL written as "trustee:accessmask" pairs.
        static string Access(ManagementBaseObject p)
        {
            object sd;
            if (!p.Props.TryGetValue("Access", out sd) || !(sd is ManagementBaseObject)) return "";
            var sb = new StringBuilder();
            foreach (ManagementBaseObject ace in (((ManagementBaseObject)sd).Props.ContainsKey("DACL") ? (object[])((ManagementBaseObject)sd)["DACL"] : null) ?? new object[0])
                sb.Append(Convert.ToString(((ManagementBaseObject)ace["Trustee"])["Name"]) + ":" + ace["AccessMask"] + ";");
            return sb.ToString();
        }
    }
}
