' The tests in tests/Wegweiser.Tests reach the controls' parts, which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Wegweiser.Tests")>
