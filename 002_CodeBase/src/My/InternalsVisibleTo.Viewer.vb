' The test assembly of the viewer's jobs.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Viewer.Tests")>
