' The test projects reach the program's Friend forms and modules (Woodlot4's reads the graph files
' Woodlot4 hands over).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("PlotsyTests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Woodlot4Tests")>
