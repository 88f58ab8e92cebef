using System.Runtime.CompilerServices;

// The row matching classes are internal; the C# test project checks them.
[assembly: InternalsVisibleTo("ExcelDiff.Tests")]
