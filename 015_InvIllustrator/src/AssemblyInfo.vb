' The tests drive the form through its own fields and handlers.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VbTests")>
