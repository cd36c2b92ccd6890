using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace Raltalio.DialogService
{
    /// <summary>
    /// Maps a service type to the type that implements it. A singleton is built on its first
    /// Resolve and kept; any other registration is built anew on each Resolve.
    /// </summary>
    public static class ServiceLocator
    {
        private static readonly object sync = new object();
        private static readonly Dictionary<Type, Type> implementations = new Dictionary<Type, Type>();
        private static readonly Dictionary<Type, object> singletons = new Dictionary<Type, object>();
        private static readonly HashSet<Type> singletonTypes = new HashSet<Type>();

        public static void RegisterSingleton<TInterface, TImplementation>() where TImplementation : TInterface
        {
            lock (sync)
            {
                implementations[typeof(TInterface)] = typeof(TImplementation);
                singletons.Remove(typeof(TInterface));
                singletonTypes.Add(typeof(TInterface));
            }
        }

        public static void Register<TInterface, TImplementation>() where TImplementation : TInterface
        {
            lock (sync)
            {
                implementations[typeof(TInterface)] = typeof(TImplementation);
                singletons.Remove(typeof(TInterface));
                singletonTypes.Remove(typeof(TInterface));
            }
        }

        public static T Resolve<T>()
        {
            lock (sync)
            {
                Type implementation;
                if (!implementations.TryGetValue(typeof(T), out implementation))
                    throw new InvalidOperationException("No type is registered for " + typeof(T).FullName);

                object instance;
                if (singletons.TryGetValue(typeof(T), out instance))
                    return (T)instance;

                instance = Create(implementation);
                if (singletonTypes.Contains(typeof(T)))
                    singletons[typeof(T)] = instance;
                return (T)instance;
            }
        }

        /// <summary>
        /// Uses the constructor whose parameters are all optional (a parameterless one included),
        /// and passes their default values; internal types are built as well as public ones.
        /// </summary>
        private static object Create(Type implementation)
        {
            ConstructorInfo constructor = implementation.GetConstructors(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic)
                .Where(c => c.GetParameters().All(p => p.IsOptional))
                .OrderBy(c => c.GetParameters().Length)
                .FirstOrDefault();
            if (constructor == null)
                throw new InvalidOperationException(implementation.FullName + " has no constructor without required arguments");

            return constructor.Invoke(constructor.GetParameters().Select(p => p.DefaultValue).ToArray());
        }
    }
}
