' The tests (RecetatorUSB.Tests) reach the module and the forms' controls, which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("RecetatorUSB.Tests")>
