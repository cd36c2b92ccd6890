/*
 * Loads an assembly stored as a manifest resource of the running assembly and hands it to the
 * runtime when a resource lookup fails. The static constructor looks for a resource whose name
 * matches the running assembly's simple name, passes its stream through
 * ResourceStreamDecoder.DecodeResource and loads the returned bytes. RegisterResourceResolver
 * attaches ResolveResource to the current domain's ResourceResolve event. That handler answers
 * with the loaded assembly only when the assembly holds a resource of the requested name.
 */
using System;
using System.Reflection;
using System.IO;

namespace EmbeddedData
{
    class EmbeddedAssemblyLoader
    {
        static readonly Assembly embeddedAssembly;
        
        static EmbeddedAssemblyLoader()
        {
            if (embeddedAssembly == null)
            {
                Assembly executingAssembly = Assembly.GetExecutingAssembly();
                string assemblyName = executingAssembly.GetName().Name;
                foreach (string resourceName in executingAssembly.GetManifestResourceNames())
                {
                    // The match is exact and case-sensitive. If no resource matches,
                    // embeddedAssembly stays null, and ResolveResource then returns null for every
                    // request.
                    if (assemblyName == resourceName)
                    {
                        Stream resourceStream = executingAssembly.GetManifestResourceStream(assemblyName);
                        byte[] assemblyBytes = ResourceStreamDecoder.DecodeResource(resourceStream);
                        embeddedAssembly = Assembly.Load(assemblyBytes);
                        break;
                    }
                }
            }
        }

        public EmbeddedAssemblyLoader()
        {
        }

        internal static void RegisterResourceResolver()
        {
            // Touching this class runs the static constructor first, so the assembly is decoded
            // before the handler is attached. Each call adds one more copy of the handler.
            AppDomain.CurrentDomain.ResourceResolve += new ResolveEventHandler(ResolveResource);
        }

        static Assembly ResolveResource(object sender, ResolveEventArgs args)
        {
            if (embeddedAssembly != null)
            {
                foreach (string resourceName in embeddedAssembly.GetManifestResourceNames())
                {
                    if (resourceName == args.Name)
                    {
                        return embeddedAssembly;
                    }
                }
                // Returning null tells the runtime this handler has no assembly for the name, so
                // the lookup still fails unless another handler answers.
                return null;
            }
            return embeddedAssembly;
        }
    }
}
