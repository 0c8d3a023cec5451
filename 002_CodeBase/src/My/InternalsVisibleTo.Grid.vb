' The test assembly that tests the program's own grid control AFTGrid.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CodeBase.Grid.Tests")>
