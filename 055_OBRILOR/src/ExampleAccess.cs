// 060's example (examples/060_BRALAZA, assembly BralazaExample) hosts the Knos CS stand-in
// (stubs/LocalServices/KnosCsService.cs), which is written on these internal service contracts.
using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("BralazaExample")]
