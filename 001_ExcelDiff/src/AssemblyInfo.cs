using System.Reflection;

[assembly: AssemblyVersion("5.2.9.0")]
