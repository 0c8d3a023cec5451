' The test assembly of the start-up, diagnostics, NFPA, pump-exchange and thermal-link dialogs.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Dialogs.Tests")>
