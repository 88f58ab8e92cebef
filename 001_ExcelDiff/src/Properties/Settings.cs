using System.Configuration;

namespace ExcelDiff.Properties
{
	internal sealed partial class Settings
	{
		/// <summary>
		/// Mono's settings provider writes a value that was read but never assigned as an empty
		/// text, which reads back as the wrong value (an empty filter, a date of
		/// 0001-01-01); assigning each loaded value to itself makes it written as it reads.
		/// </summary>
		public override void Save()
		{
			foreach (SettingsPropertyValue value in PropertyValues) {
				value.PropertyValue = value.PropertyValue;
			}
			base.Save();
		}
	}
}
