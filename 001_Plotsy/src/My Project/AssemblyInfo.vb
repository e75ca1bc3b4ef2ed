' The test projects reach the program's Friend forms and modules (Woodlot4's reads the graph files
' Woodlot4 hands over).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("PlotsyTests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Woodlot4Tests")>
' The name and version that Woodlot's About box reads from the exe.
<Assembly: System.Reflection.AssemblyTitle("Plotsy")>
<Assembly: System.Reflection.AssemblyVersion("1.0.0.0")>
