' CMINFORM's screens are Friend classes; its tests (tests/CMINFORM.Tests) drive them.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CMINFORM.Tests")>
