/*
 * Base model that keeps one validation message per property name and exposes the messages through
 * IDataErrorInfo. It subscribes to its own PropertyChanged and reruns Validate after every change.
 * Derived classes override Validate, record messages with SetError and remove them with
 * ClearError, and HasError is true while any message is stored.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using LibMessage;
using System.Xml.Serialization;
using System.Text;

namespace ExcelDiff.Models.Base
{
    /// <summary>
    /// エラー機能付きのモデル基底
    /// </summary>
    [Serializable]
    public abstract class PropertyChangedErrorInfoBase : PropertyChangedBase,IDataErrorInfo
    {
        [XmlIgnore]public bool HasError => this._errors.Count != 0;
        public bool NoError => !HasError;

        /// <summary>
        /// Keyed by property name, so a later SetError for the same name replaces the earlier
        /// message.
        /// </summary>
        Dictionary<string, string> _errors = new Dictionary<string, string>();

        public PropertyChangedErrorInfoBase()
        {
            PropertyChanged += PropertyChangedErrorInfoBase_PropertyChanged;
            // Validate runs here before any derived constructor body, so an override sees derived
            // fields at their initial values.
            Validate();
        }

        private void PropertyChangedErrorInfoBase_PropertyChanged(object? sender, PropertyChangedEventArgs e)
        {
            Validate();
        }

        public virtual void Validate()
        { }

        #region エラー処理をつくるぞー

        /// <summary>
        /// Raised only through OnHasErrorChanged, which nothing in this class calls, so derived
        /// classes decide when to raise it.
        /// </summary>
        public event Action<bool>? HasErrorChanged;

        protected void OnHasErrorChanged(bool hasError)
        {
            HasErrorChanged?.Invoke(hasError);
        }

        protected void SetError(string propertyName, string error)
        {
            _errors[propertyName] = error;
        }

        protected void SetError(string propertyName, string format, params object[] args)
        {
            // The arguments follow string.Format: ("Name", "{0} is required", "Name") stores "Name
            // is required".
            SetError(propertyName, string.Format(format, args));
        }
        protected void SetError2(string propertyName, string format, params object[] args)
        {
            SetError(propertyName, string.Format(format, args));
        }


        public void ClearError(string propertyName)
        {
            // Clearing a name that has no message does nothing.
            if (!_errors.ContainsKey(propertyName))
            {
                return;
            }
            _errors.Remove(propertyName);
        }
        public void ClearErrorAll()
        {
            _errors.Clear();
        }


        protected string? GetError(string propertyName)
        {
            string? error = null;
            _errors.TryGetValue(propertyName, out error);
            return error;
        }

        protected string[] GetErrorPropertyNames()
        {
            return _errors.Keys.ToArray();
        }

        //エラーをまとめた状態で返却する
        public string Error
        {
            get
            {
                // Joins every message, one per line and each ending with a line break, and returns
                // an empty string when there are none.
                StringBuilder builder = new StringBuilder();
                foreach(string key in _errors.Keys)
                {
                    builder.AppendLine(this[key]);
                }
                return builder.ToString();
            }
        }

        //エラーの内容を返却する
        public string this[string propertyName]
        {
            get
            {
                // A property without a message returns null, which IDataErrorInfo consumers read
                // as no error.
                string? error = null;
                _errors.TryGetValue(propertyName, out error);
                return error!;
            }
        }
        #endregion
    }
}
