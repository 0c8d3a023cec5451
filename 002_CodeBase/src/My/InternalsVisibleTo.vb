' The test assemblies that test the program's own Friend classes.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Controls.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Licence.Tests")>
