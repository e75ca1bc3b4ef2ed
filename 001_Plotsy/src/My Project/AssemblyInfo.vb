' The test project reaches the program's Friend forms and modules.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("PlotsyTests")>
