using System.Reflection;
using System.Runtime.CompilerServices;

[assembly: AssemblyVersion("5.2.9.0")]
[assembly: InternalsVisibleTo("ExcelDiff.Tests")]
