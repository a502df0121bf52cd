' CMMOVTO.Tests drives the program's own screens (mdiPrincipal, frmSaldo ... are reached through My.Forms, which is Friend).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CMMOVTO.Tests")>
