' The tests in tests/App.Tests reach the module TrialTracker and the forms' controls, which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("App.Tests")>
