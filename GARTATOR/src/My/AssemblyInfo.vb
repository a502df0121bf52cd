' GARTATOR.Tests drives the program's own screens (mdiPrincipal, frmUnidadeMedida ... are Friend).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("GARTATOR.Tests")>
