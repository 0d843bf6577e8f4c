' The tests (tests/App.Tests) drive the forms through their Friend controls, as a user would.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("App.Tests")>
