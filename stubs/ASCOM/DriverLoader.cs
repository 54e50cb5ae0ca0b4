// Part of the ASCOM Platform stand-in: finds and makes a driver class by its ProgID, the way VB's CreateObject does
// here (no COM): a class whose <ProgId> attribute or full name fits, from the loaded assemblies or those beside the program.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;

namespace ASCOM.Utilities
{
    internal static class DriverLoader
    {
        public static object Create(string progId)
        {
            try
            {
                var o = Microsoft.VisualBasic.Interaction.CreateObject(progId);
                if (o != null) return o;
            }
            catch (Exception) { }
            var t = DriverTypes().FirstOrDefault(x => string.Equals(ProgIdOf(x), progId, StringComparison.OrdinalIgnoreCase));
            if (t == null) throw new InvalidOperationException("No driver is installed under the ProgID " + progId + ".");
            return Activator.CreateInstance(t);
        }

        public static string ProgIdOf(Type t) => t.GetCustomAttribute<ProgIdAttribute>()?.Value ?? t.FullName;

        /// <summary>Public creatable classes of the loaded assemblies and of the .dll/.exe files beside the program.</summary>
        public static IEnumerable<Type> DriverTypes()
        {
            var dir = AppDomain.CurrentDomain.BaseDirectory;
            foreach (var file in Directory.GetFiles(dir, "*.dll").Concat(Directory.GetFiles(dir, "*.exe")))
            {
                try
                {
                    var name = AssemblyName.GetAssemblyName(file);
                    if (!AppDomain.CurrentDomain.GetAssemblies().Any(a => AssemblyName.ReferenceMatchesDefinition(a.GetName(), name)))
                        Assembly.Load(name);
                }
                catch (Exception) { }
            }
            foreach (var a in AppDomain.CurrentDomain.GetAssemblies())
            {
                Type[] types;
                try { types = a.GetTypes(); }
                catch (ReflectionTypeLoadException e) { types = e.Types.Where(x => x != null).ToArray(); }
                catch (Exception) { continue; }
                foreach (var t in types)
                    if (t.IsClass && t.IsPublic && !t.IsAbstract && t.GetConstructor(Type.EmptyTypes) != null) yield return t;
            }
        }
    }
}
