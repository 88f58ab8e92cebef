/*
 * Holds the fields shown when entering a license key, and each field raises a change notification
 * only when its value actually changes. Validate parses LicenseKey into an
 * ExcelDiffCmn.ProductLicense and records an error when parsing fails. When the key passes,
 * SetData copies the publisher, count and license type into the display fields. Every validation
 * ends by raising the base class's HasError change event.
 */
using System;
using ExcelDiff.Models.Base;
using ExcelDiffCmn.Enums;

namespace ExcelDiff.Models {
    /// <summary>
    /// ライセンスキー登録用データモデルです
    /// </summary>
    public class LicenseEntryModel : PropertyChangedErrorInfoBase {
        /// <summary>
        /// LicenseKey プロパティ
        /// </summary>
        public string LicenseKey {
            get {
                return _LicenseKey;
            }
            set {
                // Like every setter in this class, an ordinal-equal assignment returns early, so
                // PropertyChanged fires only on a real change.
                if (string.Equals(_LicenseKey, value, StringComparison.Ordinal)) {
                    return;
                }
                _LicenseKey = value;
                OnPropertyChanged(nameof(LicenseKey));
            }
        }
        private string _LicenseKey;

        /// <summary>
        /// PublishName プロパティ
        /// </summary>
        public string PublishName {
            get {
                return _PublishName;
            }
            set {
                if (string.Equals(_PublishName, value, StringComparison.Ordinal)) {
                    return;
                }
                _PublishName = value;
                OnPropertyChanged(nameof(PublishName));
            }
        }
        private string _PublishName;

        /// <summary>
        /// PublishSite プロパティ
        /// </summary>
        public string PublishSite {
            get {
                return _PublishSite;
            }
            set {
                if (string.Equals(_PublishSite, value, StringComparison.Ordinal)) {
                    return;
                }
                _PublishSite = value;
                OnPropertyChanged(nameof(PublishSite));
            }
        }
        private string _PublishSite;

        /// <summary>
        /// Count プロパティ
        /// </summary>
        public int Count {
            get {
                return _Count;
            }
            set {
                if (_Count == value) {
                    return;
                }
                _Count = value;
                OnPropertyChanged(nameof(Count));
            }
        }
        private int _Count;

        /// <summary>
        /// LicTypeString プロパティ
        /// </summary>
        public string LicTypeString {
            get {
                return _LicTypeString;
            }
            set {
                if (string.Equals(_LicTypeString, value, StringComparison.Ordinal)) {
                    return;
                }
                _LicTypeString = value;
                OnPropertyChanged(nameof(LicTypeString));
            }
        }
        private string _LicTypeString;

        /// <summary>
        /// LicType プロパティ
        /// </summary>
        public LicTypes LicType {
            get {
                return _LicType;
            }
            set {
                if (_LicType == value) {
                    return;
                }
                _LicType = value;
                OnPropertyChanged(nameof(LicType));
            }
        }
        private LicTypes _LicType;

        /// <summary>
        /// Description プロパティ
        /// </summary>
        public string Description {
            get {
                return _Description;
            }
            set {
                if (string.Equals(_Description, value, StringComparison.Ordinal)) {
                    return;
                }
                _Description = value;
                OnPropertyChanged(nameof(Description));
            }
        }
        private string _Description;

        /// <summary>
        /// ライセンスキーの内容をデータモデルに設定します
        /// </summary>
        /// <param name="lic">ライセンス情報</param>
        public void SetData(ExcelDiffCmn.ProductLicense lic) {
            // Publisher name and site are joined with a space and then trimmed, so an empty site
            // leaves no trailing space: "Name" + " " + "" becomes "Name".
            PublishName = (lic.PublishName + " " + lic.PublishSite).Trim();
            Count = lic.Count;
            LicType = lic.LicType;
            // LicType is assigned first because both the display name and the description are
            // derived from it through EnumUtil.
            LicTypeString = EnumUtil.GetItemName(LicType);
            Description = EnumUtil.GetDescription(LicType);
        }
        
        /// <summary>
        /// コントロールの値の内容を検証します。
        /// </summary>
        public override void Validate() {
            // Errors from the previous run are removed first so that only this run's result
            // remains.
            this.ClearErrorAll();
            try {
                if (!string.IsNullOrEmpty(LicenseKey)) {
                    // Parsing happens in the ProductLicense constructor. Any exception it throws
                    // is caught below and reported as an invalid key on LicenseKey.
                    var pl = new ExcelDiffCmn.ProductLicense(LicenseKey);
                    if (pl.ProductType != ExcelDiffCmn.Enums.ProductTypes.Unknown) {
                        this.SetError(nameof(LicenseKey), Properties.Resources.msgInvalidPid);
                        // Returning early skips SetData, so the display fields keep their previous
                        // values. The finally block still runs.
                        return;
                    }
                    SetData(pl);
                } else {
                    // An empty key records an error under a placeholder property name. This makes
                    // HasError true without attaching a message to LicenseKey.
                    this.SetError("dummy", "dummy");
                }
            } catch {
                this.SetError(nameof(LicenseKey), Properties.Resources.msgInvalidPid);
            } finally {
                // Raised on every path, including the early return and the caught exception, so
                // listeners always see the final HasError.
                OnHasErrorChanged(HasError);
            }
        }
    }
}
