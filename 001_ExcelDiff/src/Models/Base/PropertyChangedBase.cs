/*
 * Base for models that raise change notices, which a flag can silence, and copy themselves by an
 * XML round trip of their runtime type.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Xml.Serialization;

namespace ExcelDiff.Models.Base {
	[Serializable]
	public class PropertyChangedBase : INotifyPropertyChanged, ICloneable {
		[field: NonSerialized]
		public event PropertyChangedEventHandler PropertyChanged;
		private bool _disablePrpertyChangedFlag = false;

		[XmlIgnore]
		public bool DisablePrpertyChangedFlag {
			get { return _disablePrpertyChangedFlag; }
			set {
				if (_disablePrpertyChangedFlag == value) {
					return;
				}
				_disablePrpertyChangedFlag = value;
				// Runs after the store, so switching the flag on raises nothing and switching it
				// off raises a notice.
				OnPropertyChanged();
			}
		}

		public void OnPropertyChanged([CallerMemberName] string propertyName = null) {
			if (DisablePrpertyChangedFlag) return;

			PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
		}

		object ICloneable.Clone() { 
			using (var memoryStream = new System.IO.MemoryStream()) {
				var xmlSer = new System.Xml.Serialization.XmlSerializer(this.GetType());
				xmlSer.Serialize(memoryStream, this);
				// Rewinds for reading; the XmlIgnore flag isn't copied, so copies start
				// unsilenced.
				memoryStream.Position = 0;
				return xmlSer.Deserialize(memoryStream);
			}
		}
	}
}
