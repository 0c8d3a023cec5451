' The test assembly of the pipe-network model and the host example that opens 003's dialogs.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Model.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("HostExample")>
