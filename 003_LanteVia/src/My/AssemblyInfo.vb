' The tests (LanteVia.Tests) reach the module and the forms' controls, which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("LanteVia.Tests")>
