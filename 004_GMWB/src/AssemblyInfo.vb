' The tests (tests/VbTests) drive the main form through its own Friend members and handlers.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VbTests")>
