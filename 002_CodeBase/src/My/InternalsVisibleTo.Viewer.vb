' The test assembly of the viewer's jobs (issue 6).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Viewer.Tests")>
