/*
 * Declares internal application and computer classes based on the Visual Basic ApplicationServices
 * and Devices types, which provide application info, file-system and network helpers.
 */
namespace CustomAction.My
{
	[ System.ComponentModel.EditorBrowsableAttribute( System.ComponentModel.EditorBrowsableState.Never )]
	[ System.CodeDom.Compiler.GeneratedCodeAttribute( "MyTemplate","8.0.0.0" )]
	internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase
	{
		[ System.Diagnostics.DebuggerNonUserCodeAttribute()]
		public MyApplication()
		{
		}
	}

	/// <summary>
	/// Adds no members, so all behavior comes from the Computer base class.
	/// </summary>
	[ System.ComponentModel.EditorBrowsableAttribute( System.ComponentModel.EditorBrowsableState.Never )]
	[ System.CodeDom.Compiler.GeneratedCodeAttribute( "MyTemplate","8.0.0.0" )]
	internal class MyComputer : Microsoft.VisualBasic.Devices.Computer
	{
		[ System.Diagnostics.DebuggerHiddenAttribute()]
		[ System.ComponentModel.EditorBrowsableAttribute( System.ComponentModel.EditorBrowsableState.Never )]
		public MyComputer()
		{
		}
	}
}
