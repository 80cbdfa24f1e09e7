' The tests in tests/Gefaehrdungsbeurteilungen.Tests reach the part's Friend members (row types, tree scanner).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Gefaehrdungsbeurteilungen.Tests")>
