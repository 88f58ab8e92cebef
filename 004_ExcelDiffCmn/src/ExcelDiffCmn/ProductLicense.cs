using ExcelDiffCmn.Enums;
using System;

namespace ExcelDiffCmn
{
    /// <summary>
    /// ライセンスキーの内容
    /// </summary>
    /// <remarks>
    /// The key format of this version is not part of this source tree, so the constructor can
    /// read no key: it refuses every key, no instance is made, and the licence check stays in
    /// force (the entry dialog reports the key as invalid).
    /// </remarks>
    public class ProductLicense
    {
        /// <summary>ライセンスキー</summary>
        public string LicenseKey { get; }
        /// <summary>製品タイプ</summary>
        public ProductTypes ProductType { get; }
        /// <summary>発行先名</summary>
        public string PublishName { get; }
        /// <summary>発行先サイト</summary>
        public string PublishSite { get; }
        /// <summary>ライセンス数</summary>
        public int Count { get; }
        /// <summary>ライセンスタイプ</summary>
        public LicTypes LicType { get; }

        private readonly string guid;

        /// <summary>
        /// ライセンスキーを読み込みます
        /// </summary>
        /// <param name="key">ライセンスキー</param>
        /// <exception cref="ArgumentException">読めないキー(このソースでは全てのキー)</exception>
        public ProductLicense(string key)
        {
            throw new ArgumentException("The licence key cannot be read.", nameof(key));
        }

        /// <summary>ライセンスのGUID</summary>
        public string GetGUID() => guid;
    }
}
