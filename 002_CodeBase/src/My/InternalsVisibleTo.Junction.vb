' The junction editors' tests reach the editors' Friend classes.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Junction.Tests")>
