' The test assembly of the fluid dialogs and computations of the pipe-network program.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Fluid.Tests")>
