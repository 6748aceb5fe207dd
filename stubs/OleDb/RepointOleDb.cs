// Build step for the OLE DB stand-in (see OleDb.cs): re-points System.Data.OleDb type references from System.Data
// to OleDbStandIn in every assembly of a program's or test's output folder.
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using Microsoft.Build.Framework;
using Microsoft.Build.Utilities;
using Mono.Cecil;

public class RepointOleDb : Task
{
    [Required] public string Folder { get; set; }
    [Required] public string Cecil { get; set; }

    public override bool Execute()
    {
        AppDomain.CurrentDomain.AssemblyResolve += (s, e) =>
            new AssemblyName(e.Name).Name == "Mono.Cecil" ? Assembly.LoadFrom(Cecil) : null;
        Run();
        return !Log.HasLoggedErrors;
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    private void Run()
    {
        foreach (string file in Directory.GetFiles(Folder).Where(f => f.EndsWith(".dll") || f.EndsWith(".exe")))
        {
            if (Path.GetFileName(file) == "OleDbStandIn.dll") continue;
            // another build of the same folder may hold a file for a moment: try again
            for (int attempt = 1; ; attempt++)
                try { Repoint(file); break; }
                catch (IOException) when (attempt < 10) { System.Threading.Thread.Sleep(1000); }
        }
    }

    private void Repoint(string file)
    {
        ModuleDefinition module;
        string pdb = Path.ChangeExtension(file, ".pdb");
        bool symbols = File.Exists(pdb);
        try { module = ModuleDefinition.ReadModule(file, new ReaderParameters { InMemory = true, ReadSymbols = symbols }); }
        catch (BadImageFormatException) { return; }
        using (module)
        {
            var refs = module.GetTypeReferences().Where(t => t.Namespace == "System.Data.OleDb"
                && t.Scope is AssemblyNameReference && t.Scope.Name == "System.Data").ToList();
            if (refs.Count == 0) return;
            var target = new AssemblyNameReference("OleDbStandIn", new Version(0, 0, 0, 0));
            module.AssemblyReferences.Add(target);
            foreach (var t in refs) t.Scope = target;
            module.Write(file, new WriterParameters { WriteSymbols = symbols });
            Log.LogMessage(MessageImportance.Normal, "OleDb stand-in: re-pointed " + refs.Count + " types in " + file);
        }
    }
}
