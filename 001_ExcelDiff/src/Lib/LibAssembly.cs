using System;
using System.Reflection;

namespace LibAssembly
{
	/// <summary>
	/// Name and version of the program, read from its assembly.
	/// </summary>
	public static class AssemblyHelper
	{
		private static readonly Assembly assembly = typeof(AssemblyHelper).Assembly;

		public static Version Version => assembly.GetName().Version;

		/// <summary>
		/// The AssemblyProduct attribute, or the assembly name when none is set.
		/// </summary>
		public static string Product =>
			assembly.GetCustomAttribute<AssemblyProductAttribute>()?.Product ?? assembly.GetName().Name;
	}
}
