// Stand-in for the maker's library Vue.Intrn: Dec, only the member Raltalio calls.
using System.Reflection;

namespace Vue
{
    public static class Dec
    {
        /// <summary>
        /// User-agent of the program's own HTTP requests: the entry assembly's name and version,
        /// e.g. "Raltalio/1.0.0.0".
        /// </summary>
        public static string commUserAgent
        {
            get
            {
                AssemblyName name = (Assembly.GetEntryAssembly() ?? typeof(Dec).Assembly).GetName();
                return name.Name + "/" + name.Version;
            }
        }
    }
}
