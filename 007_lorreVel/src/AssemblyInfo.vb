' The tests in tests/lorreVel.Tests reach the library's Friend members (Settings, constants).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("lorreVel.Tests")>
