' Lets the test project (tests/BelbeTia.Tests.vbproj) reach the program's Friend members, e.g. the
' forms' controls and the GlobalVariables module, so tests drive the program as a user would.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("BelbeTia.Tests")>
