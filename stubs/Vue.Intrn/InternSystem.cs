// Stand-in for the maker's library Vue.Intrn: InternSystem, only the members Raltalio calls.
using System;
using System.Collections.Generic;
using Microsoft.Win32;

namespace Vue.Intrn
{
    public static class InternSystem
    {
        /// <summary>
        /// One line about the operating system, its bitness and the running runtime.
        /// </summary>
        public static string GetOSDetails()
        {
            return "OS: " + Environment.OSVersion.VersionString
                + (Environment.Is64BitOperatingSystem ? " (64-bit)" : " (32-bit)")
                + ", CLR " + Environment.Version;
        }

        /// <summary>
        /// The .NET Framework versions listed under the registry's NDP setup key, by key name
        /// (e.g. "v4\Full"), plus the running CLR under "CLR". Keys without a Version value are
        /// left out.
        /// </summary>
        public static Dictionary<string, string> DetectDotNet()
        {
            var found = new Dictionary<string, string>();
            found["CLR"] = Environment.Version.ToString();
            using (RegistryKey ndp = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\NET Framework Setup\NDP"))
            {
                if (ndp == null)
                {
                    return found;
                }
                foreach (string name in ndp.GetSubKeyNames())
                {
                    if (!name.StartsWith("v"))
                    {
                        continue;
                    }
                    using (RegistryKey version = ndp.OpenSubKey(name))
                    {
                        AddVersion(found, name, version);
                        foreach (string sub in version.GetSubKeyNames())
                        {
                            using (RegistryKey profile = version.OpenSubKey(sub))
                            {
                                AddVersion(found, name + "\\" + sub, profile);
                            }
                        }
                    }
                }
            }
            return found;
        }

        private static void AddVersion(Dictionary<string, string> found, string name, RegistryKey key)
        {
            object value = key == null ? null : key.GetValue("Version");
            if (value != null)
            {
                found[name] = value.ToString();
            }
        }
    }
}
