' Allgemeine Informationen über die Assembly
<Assembly: System.Reflection.AssemblyTitle("Terminplaner")>
<Assembly: System.Reflection.AssemblyDescription("")>
<Assembly: System.Reflection.AssemblyProduct("Terminplaner")>
<Assembly: System.Runtime.InteropServices.ComVisible(False)>
<Assembly: System.Reflection.AssemblyVersion("1.0.0.0")>
<Assembly: System.Reflection.AssemblyFileVersion("1.0.0.0")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Terminplaner.Tests")>
