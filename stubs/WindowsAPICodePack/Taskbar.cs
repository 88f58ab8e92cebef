// Stand-in for the Windows API Code Pack's taskbar progress (Microsoft.WindowsAPICodePack.Taskbar),
// written from the program's calls. There is no Windows taskbar here, so the calls show nothing.
namespace Microsoft.WindowsAPICodePack.Taskbar
{
	public enum TaskbarProgressBarState
	{
		NoProgress = 0,
		Indeterminate = 1,
		Normal = 2,
		Error = 4,
		Paused = 8,
	}

	public class TaskbarManager
	{
		public static TaskbarManager Instance { get; } = new TaskbarManager();

		public void SetProgressState(TaskbarProgressBarState state)
		{
		}

		public void SetProgressValue(int currentValue, int maximumValue)
		{
		}
	}
}
