// Build tool (not a stand-in): RefStrip <System.Data.dll> <output.dll> copies the reference assembly without its
// System.Data.SqlClient types and without the members of other types that name them.
#if NET // the tool is built for net10.0 only; the suite-wide C# survey of stubs/ skips it
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Mono.Cecil;

static class Program
{
    const string Ns = "System.Data.SqlClient";
    static ModuleDefinition module;
    static readonly HashSet<TypeDefinition> removed = new HashSet<TypeDefinition>();

    static int Main(string[] args)
    {
        var resolver = new DefaultAssemblyResolver();
        resolver.AddSearchDirectory(Path.GetDirectoryName(Path.GetFullPath(args[0])));
        module = ModuleDefinition.ReadModule(args[0], new ReaderParameters { AssemblyResolver = resolver, ReadingMode = ReadingMode.Immediate });

        foreach (var t in module.Types.Where(t => t.Namespace == Ns).ToList())
        {
            removed.Add(t);
            module.Types.Remove(t);
        }
        bool again = true;
        while (again)
        {
            again = false;
            foreach (var t in module.Types.ToList())
                if (t.BaseType != null && Uses(t.BaseType)) { removed.Add(t); module.Types.Remove(t); again = true; }
        }
        foreach (var t in AllTypes(module.Types))
        {
            Prune(t.CustomAttributes);
            foreach (var i in t.Interfaces.Where(i => Uses(i.InterfaceType)).ToList()) t.Interfaces.Remove(i);
            foreach (var f in t.Fields.Where(f => Uses(f.FieldType) || Prune(f.CustomAttributes)).ToList()) t.Fields.Remove(f);
            foreach (var p in t.Properties.Where(p => Uses(p.PropertyType) || p.Parameters.Any(x => Uses(x.ParameterType))).ToList()) t.Properties.Remove(p);
            foreach (var e in t.Events.Where(e => Uses(e.EventType)).ToList()) t.Events.Remove(e);
            foreach (var m in t.Methods.Where(m => Uses(m.ReturnType) || m.Parameters.Any(x => Uses(x.ParameterType))
                         || m.Overrides.Any(o => Uses(o.DeclaringType))).ToList())
            {
                foreach (var p in t.Properties.ToList()) if (p.GetMethod == m || p.SetMethod == m) t.Properties.Remove(p);
                foreach (var e in t.Events.ToList()) if (e.AddMethod == m || e.RemoveMethod == m) t.Events.Remove(e);
                t.Methods.Remove(m);
            }
            foreach (var m in t.Methods) Prune(m.CustomAttributes);
        }
        Prune(module.Assembly.CustomAttributes);
        Prune(module.CustomAttributes);

        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(args[1])));
        module.Write(args[1]);
        Console.WriteLine("RefStrip: " + removed.Count + " types of " + Ns + " left out of " + args[1]);
        return 0;
    }

    static IEnumerable<TypeDefinition> AllTypes(IEnumerable<TypeDefinition> types)
    {
        foreach (var t in types)
        {
            yield return t;
            foreach (var n in AllTypes(t.NestedTypes)) yield return n;
        }
    }

    // True when the type (or a part of it: element, generic argument, declaring type) is one of the removed ones.
    static bool Uses(TypeReference t)
    {
        if (t == null) return false;
        if (t is GenericInstanceType g && g.GenericArguments.Any(Uses)) return true;
        if (t is TypeSpecification s) return Uses(s.ElementType);
        if (t is GenericParameter) return false;
        while (t.DeclaringType != null) t = t.DeclaringType;
        if (t.Namespace != Ns) return false;
        return t is TypeDefinition || t.Scope == module || t.Scope is ModuleDefinition
            || (t.Scope is AssemblyNameReference a && a.Name == module.Assembly.Name.Name);
    }

    // Removes the attributes that name a removed type; true when one was removed.
    static bool Prune(Mono.Collections.Generic.Collection<CustomAttribute> attrs)
    {
        bool any = false;
        foreach (var a in attrs.ToList())
            if (Uses(a.AttributeType) || a.ConstructorArguments.Any(x => x.Value is TypeReference r && Uses(r)))
            { attrs.Remove(a); any = true; }
        return any;
    }
}
#endif
