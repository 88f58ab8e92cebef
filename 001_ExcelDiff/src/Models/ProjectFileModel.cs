/*
 * Holds the comparison settings for one file on a page: the path, the area, the cell range, the
 * title columns and rows, and the ignore range, each paired with its enabling checkbox. Every
 * setter raises PropertyChanged only when the stored value really changes, and ProjectPageModel
 * listens to these events. FileName may be relative; SetRootPath stores a base directory, and
 * GetFileNameAbs resolves the path against it for both Validate and Read. Read fills the file and
 * sheet choice with validation suspended and then takes title and ignore settings from
 * ExcelManager. The parameterized constructor parses the string form written into a result sheet
 * header.
 */
using System;
using System.IO;
using System.Linq;
using System.Xml.Serialization;
using ExcelDiff.Models;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using ExcelDiff.Extentions;
using ExcelDiff.Models.Base;
using ExcelDiffCmn.Properties;

namespace ExcelDiff.Models
{
    [Serializable()]
    public class ProjectFileModel : PropertyChangedErrorInfoBase
    {
        // 「なし」選択時の設定値
        public const string cNothingAreaName = "[Nothing]";

        //--------------------------------------------------
        // Filename
        //--------------------------------------------------
        private string _Filename;
        /// <summary>
        /// ファイル名
        /// </summary>
        public string FileName
        {
            get { return _Filename; }
            set
            {
                // Returning early on an unchanged value stops redundant notifications. This also
                // ends the loop when ProjectPageModel mirrors a value back to the file it came
                // from. string.Equals counts two nulls as equal.
                if (string.Equals(_Filename, value)) return;
                _Filename = value;
                OnPropertyChanged("FileName");
            }
        }

        //--------------------------------------------------
        // AreaType
        //--------------------------------------------------
        private AreaType _AreaType;
        /// <summary>
        /// エリアタイプ
        /// </summary>
        public AreaType AreaType
        {
            get { return _AreaType; }
            set
            {
                if (_AreaType == value) return;
                _AreaType = value;
                OnPropertyChanged("AreaType");
            }
        }

        //--------------------------------------------------
        // AreaName
        //--------------------------------------------------
        private string _AreaName;
        /// <summary>
        /// エリア名
        /// </summary>
        public string AreaName
        {
            get { return _AreaName; }
            set
            {
                if (string.Equals(_AreaName, value)) return;
                _AreaName = value;
                // IsAreaNothing is computed from AreaName and has no setter, so its change must be
                // announced here.
                OnPropertyChanged(nameof(IsAreaNothing));
                OnPropertyChanged("AreaName");
            }
        }

        //--------------------------------------------------
        // RangeType
        //--------------------------------------------------
        private RangeType _RangeType;
        /// <summary>
        /// レンジタイプ
        /// </summary>
        public RangeType RangeType
        {
            get { return _RangeType; }
            set
            {
                if (_RangeType == value) return;
                _RangeType = value;
                OnPropertyChanged("RangeType");
            }
        }

        //--------------------------------------------------
        // RangeStart
        //--------------------------------------------------
        private string _RangeStart;
        /// <summary>
        /// レンジ開始
        /// </summary>
        public string RangeStart
        {
            get { return _RangeStart; }
            set
            {
                if (string.Equals(_RangeStart, value)) return;
                _RangeStart = value;
                OnPropertyChanged("RangeStart");
            }
        }

        //--------------------------------------------------
        // RangeEnd
        //--------------------------------------------------
        private string _RangeEnd;
        /// <summary>
        /// レンジ終了
        /// </summary>
        public string RangeEnd
        {
            get { return _RangeEnd; }
            set
            {
                if (string.Equals(_RangeEnd, value)) return;
                _RangeEnd = value;
                OnPropertyChanged("RangeEnd");
            }
        }

        //--------------------------------------------------
        // CheckTitleColumn
        //--------------------------------------------------
        private bool _CheckTitleColumn;
        /// <summary>
        /// 列見出し_チェックボックス
        /// </summary>
        public bool CheckTitleColumn
        {
            get { return _CheckTitleColumn; }
            set
            {
                if (_CheckTitleColumn == value) return;
                _CheckTitleColumn = value;
                OnPropertyChanged("CheckTitleColumn");
            }
        }

        //--------------------------------------------------
        // TitleColumn
        //--------------------------------------------------
        private string _TitleColumn;
        /// <summary>
        /// 列見出し_テキストボックス
        /// </summary>
        public string TitleColumn
        {
            get { return _TitleColumn; }
            set
            {
                if (string.Equals(_TitleColumn, value)) return;
                _TitleColumn = value;
                OnPropertyChanged("TitleColumn");
            }
        }

        //--------------------------------------------------
        // CheckTitleRow
        //--------------------------------------------------
        private bool _CheckTitleRow;
        /// <summary>
        /// 行見出し_チェックボックス
        /// </summary>
        public bool CheckTitleRow
        {
            get { return _CheckTitleRow; }
            set
            {
                if (_CheckTitleRow == value) return;
                _CheckTitleRow = value;
                OnPropertyChanged("CheckTitleRow");
            }
        }

        //--------------------------------------------------
        // TitleRow
        //--------------------------------------------------
        private string _TitleRow;
        /// <summary>
        /// 行見出し_テキストボックス
        /// </summary>
        public string TitleRow
        {
            get { return _TitleRow; }
            set
            {
                if (string.Equals(_TitleRow, value)) return;
                _TitleRow = value;
                OnPropertyChanged("TitleRow");
            }
        }

        //--------------------------------------------------
        // CheckIgnoreRange
        //--------------------------------------------------
        private bool _CheckIgnoreRange;
        /// <summary>
        /// 差分なしの行列_チェックボックス
        /// </summary>
        public bool CheckIgnoreRange
        {
            get { return _CheckIgnoreRange; }
            set
            {
                if (_CheckIgnoreRange == value) return;
                _CheckIgnoreRange = value;
                OnPropertyChanged("CheckIgnoreRange");
            }
        }

        //--------------------------------------------------
        // IgnoreRange
        //--------------------------------------------------
        private string _IgnoreRange;
        /// <summary>
        /// 差分なしの行列_テキストボックス
        /// </summary>
        public string IgnoreRange
        {
            get { return _IgnoreRange; }
            set
            {
                if (string.Equals(_IgnoreRange, value)) return;
                _IgnoreRange = value;
                OnPropertyChanged("IgnoreRange");
            }
        }

        //--------------------------------------------------
        // Index
        //--------------------------------------------------
        private int _Index;
        /// <summary>
        /// インデックス
        /// </summary>
        public int Index
        {
            get { return _Index; }
            set
            {
                if (_Index == value) return;
                _Index = value;
                OnPropertyChanged("Index");
            }
        }

        /// <summary>
        /// 検証無効フラグ
        /// </summary>
        private bool disableValidate;

        /// <summary>
        /// ルートパス
        /// </summary>
        private string rootPath = "";

        public ProjectFileModel()
        {
        }

        /// <summary>
        /// Every argument except index is parsed text. fileName and rangeName must be non-null
        /// because both are split.
        /// </summary>
        public ProjectFileModel(string fileName, string areaType, string areaName, string rangeType, string rangeName, string titleColumn, string titleRow, string ignoreRange, int index)
        {
            // Only the text before the first '#' is kept, so "a.xlsx#Sheet1" becomes FileName
            // "a.xlsx". Text without '#' is kept whole.
            var values = fileName.Split('#');
            FileName = values.First();
            AreaType = areaType.ToEnum<AreaType>();
            AreaName = areaName;
            RangeType = rangeType.ToEnum<RangeType>();
            // Splitting on ':' turns "A1:C10" into start "A1" and end "C10". A value without a
            // colon, such as "A1", sets both start and end to "A1".
            RangeStart = rangeName.Split(':').First();
            RangeEnd = rangeName.Split(':').Last();
            // A value equal to the localized Resources.result_NoSpec text means "not specified":
            // it clears the checkbox and stores an empty string. Any other value, including null,
            // sets the checkbox and keeps the text.
            CheckTitleColumn = titleColumn != Resources.result_NoSpec;
            TitleColumn = CheckTitleColumn ? titleColumn : "";
            CheckTitleRow = titleRow != Resources.result_NoSpec;
            TitleRow = CheckTitleRow ? titleRow : "";
            CheckIgnoreRange = ignoreRange != Resources.result_NoSpec;
            IgnoreRange = CheckIgnoreRange ? ignoreRange : "";
            Index = index;
        }

        //--------------------------------------------------
        // エリアがなしかどうか（xml出力除外）
        //--------------------------------------------------
        [XmlIgnore]
        public bool IsAreaNothing => AreaName == cNothingAreaName;

        /// <summary>
        /// 基準パス設定
        /// </summary>
        /// <param name="_rootPath"></param>
        public void SetRootPath(string _rootPath)
        {
            // The trailing backslash matters for Uri combining in GetFileNameAbs. Combining a base
            // of C:\work with a.xlsx gives C:\a.xlsx, because the last segment is treated as a
            // file name. With the base C:\work\ the result is C:\work\a.xlsx. A null argument
            // throws at EndsWith.
            if (!_rootPath.EndsWith(@"\"))
            {
                _rootPath += @"\";
            }
            this.rootPath = _rootPath;
        }

        /// <summary>
        /// 絶対パスを取得
        /// </summary>
        public string GetFileNameAbs()
        {
            // Without a root path, FileName is returned unchanged. File.Exists in Validate then
            // resolves a relative name against the process's current directory.
            if (string.IsNullOrEmpty(rootPath))
            {
                // ルートパスが設定されていないので相対パスで返す
                return FileName;
            }
            // 絶対パスか判定
            if (Path.IsPathRooted(FileName))
            {
                return FileName;
            }

            // 相対パスを絶対パスに変換
            try
            {
                // The Uri combine also collapses "..". For example, a root of C:\proj\ and a
                // FileName of ..\data\a.xlsx give C:\data\a.xlsx. LocalPath converts the result
                // back to a Windows path. If the Uri construction throws, FileName is returned as
                // stored.
                Uri uriCombined = new Uri(new Uri(rootPath), FileName);
                //ローカルパスに変換
                return uriCombined.LocalPath;
            }
            catch (Exception)
            {
                return FileName;
            }
        }

        //--------------------------------------------------
        // Validate
        //--------------------------------------------------
        public override void Validate()
        {
            // The earlier error state is captured so that OnHasErrorChanged fires only when the
            // error state flips, whether or not checks ran.
            var oldHasError = HasError;
            // Read sets disableValidate while it fills several properties in sequence. During that
            // time existing errors are neither cleared nor recomputed.
            if (!disableValidate)
            {
                // All errors are cleared first, so each rule below re-adds only the errors that
                // still apply.
                ClearErrorAll();
                // A001: 比較ファイル_ファイルが見つからない
                if (!string.IsNullOrEmpty(GetFileNameAbs()) && File.Exists(GetFileNameAbs()) == false)
                {
                    SetError(nameof(FileName), ExcelDiff.Properties.Resources.errNotFoundArg2, getPropString(nameof(FileName)), GetFileNameAbs());
                }

                // A002: 範囲_開始が無効なExcelの表記
                if (RangeType == RangeType.Address)
                {
                    if (!string.IsNullOrEmpty(RangeStart) && RangeStart.IsExcelAddress() == false)
                    {
                        SetError(nameof(RangeStart), ExcelDiff.Properties.Resources.errNotAddressArg2, getPropString(nameof(RangeStart)) + this.RangeType.ToDisplayName(), RangeStart);
                    }
                    // A002: 範囲_終了が無効なExcelの表記
                    if (!string.IsNullOrEmpty(RangeEnd) && RangeEnd.IsExcelAddress() == false)
                    {
                        SetError(nameof(RangeEnd), ExcelDiff.Properties.Resources.errNotAddressArg2, getPropString(nameof(RangeEnd)) + this.RangeType.ToDisplayName(), RangeEnd);
                    }
                }

                // A003: 列見出しに英字以外が入力されている
                if (CheckTitleColumn && !string.IsNullOrEmpty(TitleColumn))
                {
                    // TitleColumn is a comma-separated list, and each item must pass IsAlphabet.
                    // For example, "A,B" passes and "A,1" fails. The first failing item records a
                    // single error and stops the loop.
                    foreach (var item in TitleColumn.Split(','))
                    {
                        if (item.IsAlphabet() == false)
                        {
                            SetError(nameof(TitleColumn), ExcelDiff.Properties.Resources.err_InvalidColumn);
                            break;
                        }
                    }
                }

                // A004: 行見出しに数字以外が入力されている
                if (CheckTitleRow && !string.IsNullOrEmpty(TitleRow))
                {
                    // TitleRow is a comma-separated list whose items must each pass IsNumeric,
                    // such as "1,3". The first failing item records a single error.
                    foreach (var item in TitleRow.Split(','))
                    {
                        if (item.IsNumeric() == false)
                        {
                            SetError(nameof(TitleRow), ExcelDiff.Properties.Resources.err_InvalidColumn);
                            break;
                        }
                    }
                }
            }

            if (HasError != oldHasError)
            {
                OnHasErrorChanged(HasError);
            }
        }

        /// <summary>
        /// The property name is turned into its display text through the resource manager so it can
        /// be used in error messages.
        /// </summary>
        private string getPropString(string propName)
        {
            return ExcelDiff.Properties.Resources.ResourceManager.GetPropName(propName);
        }

        /// <summary>
        /// Unlike Validate, this raises OnHasErrorChanged whenever errors exist after the call,
        /// even if errors already existed before it.
        /// </summary>
        public void SetErrorChanged(string propertyName, string error)
        {
            SetError(propertyName, error);

            if (HasError)
            {
                OnHasErrorChanged(HasError);
            }
        }

        /// <summary>
        /// The message is formatted with string.Format before it is stored, so format must match
        /// the count of args.
        /// </summary>
        public void SetErrorChanged(string propertyName, string format, params object[] args)
        {
            SetErrorChanged(propertyName, string.Format(format, args));
        }


        /// <summary>
        /// FileName and AreaName are assigned first because GetFileNameAbs and the ExcelManager
        /// calls read them. For the "[Nothing]" area, the title and ignore settings are left as
        /// they were.
        /// </summary>
        public void Read(string fileName, string sheetName)
        {
            disableValidate = true;
            FileName = fileName;
            AreaName = sheetName;
            // ファイルが読み込まれたらタイトル、除外範囲などダイアログ設定も行う
            if (sheetName != cNothingAreaName)
            {
                // 選択が変わったら自動でその範囲を取る
                var excelManager = ExcelManager.GetInstance();
                TitleColumn = excelManager.SelectTitleColumnAutoMacro(GetFileNameAbs(), AreaType, AreaName);
                // Each checkbox follows from whether auto-detection returned text. Because
                // ProjectPageModel copies Check* changes to the other active files, a checkbox set
                // here can also change the sibling files.
                CheckTitleColumn = !string.IsNullOrEmpty(TitleColumn);
                TitleRow = excelManager.SelectTitleRowAutoMacro(GetFileNameAbs(), AreaType, AreaName);
                CheckTitleRow = !string.IsNullOrEmpty(TitleRow);
                IgnoreRange = excelManager.SelectIgnoreRangeAutoMacro(GetFileNameAbs(), AreaType, AreaName);
                CheckIgnoreRange = !string.IsNullOrEmpty(IgnoreRange);
            }
            disableValidate = false;
        }
    }

}
