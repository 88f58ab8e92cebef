/*
 * Creates MyComputer and MyApplication on the first read of their property and returns that same
 * instance on later reads.
 */
namespace CustomAction.My
{
	/// <summary>
	/// The My.Computer and My.Application objects that the installer calls.
	/// </summary>
	[ System.CodeDom.Compiler.GeneratedCodeAttribute( "MyTemplate","8.0.0.0" )]
	internal static class MyProject
	{
		private static MyComputer computer;
		private static MyApplication application;

		internal static MyComputer Computer
		{
			get
			{
				if (computer == null)
					computer = new MyComputer();
				return computer;
			}
		}

		internal static MyApplication Application
		{
			get
			{
				if (application == null)
					application = new MyApplication();
				return application;
			}
		}
	}
}
