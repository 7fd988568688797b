Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("Tube from Points")>
<Assembly: AssemblyDescription("Builds a tube along picked corner points in NX: points, lines, bend arcs, trimmed lines and the tube, in one feature group.")>
<Assembly: AssemblyCompany("TubeFromPoints")>
<Assembly: AssemblyProduct("Tube from Points")>
<Assembly: AssemblyCopyright("Copyright © TubeFromPoints 2026")>
<Assembly: ComVisible(False)>

'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("7eafb0c9-f7ee-48c0-addb-e0c26469f74a")>

<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
