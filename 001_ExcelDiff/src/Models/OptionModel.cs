/*
 * Holds one named set of comparison and output options and saves or loads it as XML through
 * XmlSerializer. Each setter raises a change notification only when the stored value actually
 * differs. The file name comes from Name: the standard set, whose name is the resource
 * constOptionStandard or empty, maps to option.xml, and any other set maps to its name plus .xml,
 * so Name must be settled before Write or DeleteFile is called. Helper methods resolve the Auto
 * choices for output format and sheet language, and pick a result folder, creating a fallback
 * folder under the user's documents when needed.
 */
using ExcelDiffCmn.Enums;
using System;
using System.IO;
using System.Threading;
using System.Xml;
using System.Xml.Serialization;

namespace ExcelDiff.Models
{
  /// <summary>
  /// option.xmlを管理するモジュールです。
  /// </summary>
  [Serializable]
  public class OptionModel : Base.PropertyChangedBase
  {
    /// <summary>出力ファイルの種類が自動の場合に使用する形式。</summary>
    public static ResultFormat ResultFormatAuto { get; set; } = ResultFormat.xlsm;
    /// <summary>
    /// Backing store for Name; while it is null or empty, Name reports the standard set name, and
    /// fileName resolves to option.xml.
    /// </summary>
    private string mName;

    /// <summary>
    /// 比較対象のシートの決定方法。
    /// </summary>
    private SheetDetectWay mSheetDetectWay;

    /// <summary>
    /// 非表示シートを除外する場合に指定。
    /// </summary>
    private bool mSkipHideSheet;

    /// <summary>
    /// 結合セルを展開し比較する場合に指定。
    /// </summary>
    private bool mExpandMergedCell;

    /// <summary>
    /// 空欄行を無視する場合に指定。
    /// </summary>
    private BlankTitleCellMode mBlankTitleCell;

    /// <summary>
    /// 行の増減を無視する場合に指定。
    /// </summary>
    private bool mIgnoreAddMoveRow;

    /// <summary>
    /// 列の増減を無視する場合に指定。
    /// </summary>
    private bool mIgnoreAddMoveColumn;

    /// <summary>
    /// 文字列の比較方法の指定
    /// </summary>
    private OptionStringModel mOptionString = new OptionStringModel();

    /// <summary>
    /// Starts as a fresh instance, so OptionCellProperty is non-null on a new set and on a loaded
    /// set whose file has no matching element.
    /// </summary>
    private OptionCellProperty mOptionCellProperty = new OptionCellProperty();

    /// <summary>
    /// 出力ファイルの種類
    /// </summary>
    private ResultFormat mResultFormat;

    /// <summary>
    /// 表示先フォルダ
    /// </summary>
    private string mResultFolder = "";

    /// <summary>
    /// 出力ファイル名
    /// </summary>
    private ResultFileName mResultFileNameType = ResultFileName.Depend;

    /// <summary>
    /// 保存件数
    /// </summary>
    private int mSaveResultCnt = 20;

    /// <summary>
    /// 比較結果表示オプション
    /// </summary>
    private bool mResultFileOpen = true;

    /// <summary>
    /// 比較結果シート表示言語
    /// </summary>
    private ResultSheetLang mResultSheetLang;

    /// <summary>
    /// 同名シートへの出力方法
    /// </summary>
    private SameSheet mSameSheetWriteWay;

    /// <summary>
    /// 比較対象シートを縦方向に並べるか横方向に並べるかの選択
    /// </summary>
    private CellFormats mCellFormats;

    /// <summary>
    /// 差分の箇所以外にも必要な情報を出力する場合に指定。
    /// </summary>
    private bool mVisibleHideCell = true;

    /// <summary>
    /// 比較対象セルの列幅を反映する場合に指定。
    /// </summary>
    private bool mReflectWidth = true;

    /// <summary>
    /// 比較対象セルの行高を反映する場合に指定。
    /// </summary>
    private bool mReflectHigh;

    /// <summary>
    /// 外部参照・リモート参照をオプションから切り替えができるようにする
    /// </summary>
    private bool mChkUpdateLinks = true;

    /// <summary>
    /// 外部参照
    /// </summary>
    private LinkUpdateType mCmbReferToExternal;

    /// <summary>
    /// リモート参照
    /// </summary>
    private LinkUpdateType mCmbReferToRemote;

    /// <summary>
    /// 各種出力の背景色の変更
    /// </summary>
    private OptionColorModel mOptionColor = new OptionColorModel();

    /// <summary>
    /// Excelブックのパスワード（１）
    /// </summary>
    private string mBookPassword1;

    /// <summary>
    /// Excelブックのパスワード（２）
    /// </summary>
    private string mBookPassword2;

    /// <summary>
    /// Excelブックのパスワード（３）
    /// </summary>
    private string mBookPassword3;

    /// <summary>
    /// Excelブックのパスワード（４）
    /// </summary>
    private string mBookPassword4;

    /// <summary>
    /// Excelブックのパスワード（５）
    /// </summary>
    private string mBookPassword5;

    /// <summary>
    /// Excelシートのパスワード（１）
    /// </summary>
    private string mSheetPassword1;

    /// <summary>
    /// Excelシートのパスワード（２）
    /// </summary>
    private string mSheetPassword2;

    /// <summary>
    /// Excelシートのパスワード（３）
    /// </summary>
    private string mSheetPassword3;

    /// <summary>
    /// Excelシートのパスワード（４）
    /// </summary>
    private string mSheetPassword4;

    /// <summary>
    /// Excelシートのパスワード（５）
    /// </summary>
    private string mSheetPassword5;

    /// <summary>
    /// 自分のインスタンスを取得します。
    /// </summary>
    [XmlIgnore]
    public OptionModel Value
    {
      // Returns this same instance, not a copy; the XmlIgnore attribute keeps it out of the saved
      // XML.
      get { return this; }
    }

    /// <summary>
    /// 設定名
    /// </summary>
    public string Name
    {
      // An unset or empty name reads as the standard set name, so a set saved without a name is
      // written with that text and loads back under the standard name.
      get
      {
        //ファイル名初期化はシリアライズする際に使用するため変更しない
        if (string.IsNullOrEmpty(mName)) { return Properties.Resources.constOptionStandard; }
        return mName;
      }
      set
      {
        // Compares the raw field, not the getter, so assigning the standard name to a set whose
        // field is still null counts as a change and raises both events.
        if (string.Equals(mName, value, StringComparison.Ordinal)) { return; }
        mName = value;
        // fileName is derived from Name, so listeners bound to it are notified before those bound
        // to Name itself.
        this.OnPropertyChanged("fileName"); //* fileNameも更新
        this.OnPropertyChanged("Name");
      }
    }

    /// <summary>
    /// 比較対象のシートの決定方法。
    /// </summary>
    public SheetDetectWay SheetDetectWay
    {
      get { return this.mSheetDetectWay; }
      set
      {
        // A same-value assignment returns early, so no PropertyChanged fires; the enum, bool and
        // int setters in this class all follow this pattern.
        if (this.mSheetDetectWay == value) { return; }

        this.mSheetDetectWay = value;
        this.OnPropertyChanged("SheetDetectWay");
      }
    }

    /// <summary>
    /// 非表示シートを除外する場合に指定。
    /// </summary>
    public bool SkipHideSheet
    {
      get { return this.mSkipHideSheet; }
      set
      {
        if (this.mSkipHideSheet == value) { return; }

        this.mSkipHideSheet = value;
        this.OnPropertyChanged("SkipHideSheet");
      }
    }

    /// <summary>
    /// 結合セルを展開し比較する場合に指定。
    /// </summary>
    public bool ExpandMergedCell
    {
      get { return this.mExpandMergedCell; }
      set
      {
        if (this.mExpandMergedCell == value) { return; }

        this.mExpandMergedCell = value;
        this.OnPropertyChanged("ExpandMergedCell");
      }
    }

    /// <summary>
    /// 空欄行を無視する場合に指定。
    /// </summary>
    public BlankTitleCellMode BlankTitleCell
    {
      get { return this.mBlankTitleCell; }
      set
      {
        if (this.mBlankTitleCell == value) { return; }

        this.mBlankTitleCell = value;
        this.OnPropertyChanged("BlankTitleCell");
      }
    }

    /// <summary>
    /// 行の増減を無視する場合に指定。
    /// </summary>
    public bool IgnoreAddMoveRow
    {
      get { return this.mIgnoreAddMoveRow; }
      set
      {
        if (this.mIgnoreAddMoveRow == value) { return; }

        this.mIgnoreAddMoveRow = value;
        this.OnPropertyChanged("IgnoreAddMoveRow");
      }
    }

    /// <summary>
    /// 列の増減を無視する場合に指定。
    /// </summary>
    public bool IgnoreAddMoveColumn
    {
      get { return this.mIgnoreAddMoveColumn; }
      set
      {
        if (this.mIgnoreAddMoveColumn == value) { return; }

        this.mIgnoreAddMoveColumn = value;
        this.OnPropertyChanged("IgnoreAddMoveColumn");
      }
    }

    /// <summary>
    /// 文字列の比較方法の指定
    /// </summary>
    public OptionStringModel OptionString
    {
      get { return this.mOptionString; }
      set
      {
        // object.Equals treats two nulls as equal and otherwise defers to OptionStringModel's own
        // Equals; whenever that reports true for a distinct instance, the new instance is not
        // stored and no event is raised.
        if (object.Equals(this.mOptionString, value)) { return; }
        this.mOptionString = value;
        this.OnPropertyChanged("OptionString");
      }
    }

    /// <summary>
    /// Cell-property comparison settings, replaced under the same object.Equals rule as
    /// OptionString.
    /// </summary>
    public OptionCellProperty OptionCellProperty
    {
      get { return this.mOptionCellProperty; }
      set
      {
        if (object.Equals(this.mOptionCellProperty, value)) { return; }
        this.mOptionCellProperty = value;
        this.OnPropertyChanged("OptionCellProperty");
      }
    }

    /// <summary>
    /// 出力ファイルの種類
    /// </summary>
    public ResultFormat ResultFormat
    {
      get { return this.mResultFormat; }
      set
      {
        if (this.mResultFormat == value) { return; }

        this.mResultFormat = value;
        this.OnPropertyChanged("ResultFormat");
      }
    }

    /// <summary>
    /// 表示先フォルダ
    /// </summary>
    public string ResultFolder
    {
      get { return this.mResultFolder; }
      set
      {
        // The comparison is ordinal, so a path that differs only in letter case still counts as a
        // change and is stored.
        if (string.Equals(this.mResultFolder, value, StringComparison.Ordinal)) { return; }

        this.mResultFolder = value;
        this.OnPropertyChanged("ResultFolder");
      }
    }

    /// <summary>
    /// 出力ファイル名
    /// </summary>
    public ResultFileName ResultFileNameType
    {
      get { return this.mResultFileNameType; }
      set
      {
        if (this.mResultFileNameType == value) { return; }

        this.mResultFileNameType = value;
        this.OnPropertyChanged("ResultFileNameType");
      }
    }

    /// <summary>
    /// 保存件数
    /// </summary>
    public int SaveResultCnt
    {
      get { return this.mSaveResultCnt; }
      set 
      {
        // The count is stored exactly as given; this setter applies no range check of its own.
        if (this.mSaveResultCnt == value) { return; }

        this.mSaveResultCnt = value;
        this.OnPropertyChanged("SaveResultCnt");
      }
    }

    /// <summary>
    /// 比較結果表示オプション
    /// </summary>
    public bool ResultFileOpen
    {
      get { return this.mResultFileOpen; }
      set
      {
        if (this.mResultFileOpen == value) { return; }

        this.mResultFileOpen = value;
        this.OnPropertyChanged("ResultFileOpen");
      }
    }

    /// <summary>
    /// 比較結果シート表示言語
    /// </summary>
    public ResultSheetLang ResultSheetLang
    {
      get { return this.mResultSheetLang; }
      set
      {
        if (this.mResultSheetLang == value) { return; }

        this.mResultSheetLang = value;
        OnPropertyChanged("ResultSheetLang");
      }
    }

    /// <summary>
    /// 同名シートへの出力方法
    /// </summary>
    public SameSheet SameSheetWriteWay
    {
      get { return mSameSheetWriteWay; }
      set
      {
        if (this.mSameSheetWriteWay == value) { return; }

        this.mSameSheetWriteWay = value;
        OnPropertyChanged("SameSheetWriteWay");
      }
    }

    /// <summary>
    /// 比較対象シートを縦方向に並べるか横方向に並べるかの選択
    /// </summary>
    public CellFormats CellFormats
    {
      get { return this.mCellFormats; }
      set
      {
        if (this.mCellFormats == value) { return; }

        this.mCellFormats = value;
        this.OnPropertyChanged("CellFormats");
      }
    }

    /// <summary>
    /// 差分の箇所以外にも必要な情報を出力する場合に指定。
    /// </summary>
    public bool VisibleHideCell
    {
      get { return this.mVisibleHideCell; }
      set
      {
        if (this.mVisibleHideCell == value) { return; }

        this.mVisibleHideCell = value;
        this.OnPropertyChanged("VisibleHideCell");
      }
    }

    /// <summary>
    /// 比較対象セルの列幅を反映する場合に指定。
    /// </summary>
    public bool ReflectWidth
    {
      get { return this.mReflectWidth; }
      set
      {
        if (this.mReflectWidth == value) { return; }

        this.mReflectWidth = value;
        this.OnPropertyChanged("ReflectWidth");
      }
    }

    /// <summary>
    /// 比較対象セルの行高を反映する場合に指定。
    /// </summary>
    public bool ReflectHigh
    {
      get { return this.mReflectHigh; }
      set
      {
        if (this.mReflectHigh == value) { return; }

        this.mReflectHigh = value;
        this.OnPropertyChanged("ReflectHigh");
      }
    }

    /// <summary>
    /// 外部参照・リモート参照をオプションから切り替えができるようにする
    /// </summary>
    public bool ChkUpdateLinks
    {
      get { return this.mChkUpdateLinks; }
      set
      {
        if (this.mChkUpdateLinks == value) { return; }

        this.mChkUpdateLinks = value;
        this.OnPropertyChanged("ChkUpdateLinks");
      }
    }

    /// <summary>
    /// 外部参照
    /// </summary>
    public LinkUpdateType CmbReferToExternal
    {
      get { return this.mCmbReferToExternal; }
      set
      {
        if (this.mCmbReferToExternal == value) { return; }

        this.mCmbReferToExternal = value;
        this.OnPropertyChanged("CmbReferToExternal");
      }
    }

    /// <summary>
    /// リモート参照
    /// </summary>
    public LinkUpdateType CmbReferToRemote
    {
      get { return this.mCmbReferToRemote; }
      set
      {
        if (this.mCmbReferToRemote == value) { return; }

        this.mCmbReferToRemote = value;
        this.OnPropertyChanged("CmbReferToRemote");
      }
    }

    /// <summary>
    /// 各種出力の背景色の変更
    /// </summary>
    public OptionColorModel OptionColor
    {
      get { return this.mOptionColor; }
      set
      {
        // This setter compares with the == operator of OptionColorModel, whereas OptionString and
        // OptionCellProperty compare with object.Equals.
        if (this.mOptionColor == value) { return; }

        this.mOptionColor = value;
        this.OnPropertyChanged("OptionColor");
      }
    }

    /// <summary>
    /// Excelブックのパスワード（１）
    /// </summary>
    public string BookPasswork1
    {
      get { return this.mBookPassword1; }
      set
      {
        // Password slots compare ordinally, so letter case matters, and null and empty are treated
        // as distinct values; the other nine password setters work the same way.
        if (string.Equals(this.mBookPassword1, value, StringComparison.Ordinal)) { return; }

        this.mBookPassword1 = value;
        this.OnPropertyChanged("BookPasswork1");
      }
    }

    /// <summary>
    /// Excelブックのパスワード（２）
    /// </summary>
    public string BookPasswork2
    {
      get { return this.mBookPassword2; }
      set
      {
        if (string.Equals(this.mBookPassword2, value, StringComparison.Ordinal)) { return; }

        this.mBookPassword2 = value;
        this.OnPropertyChanged("BookPasswork2");
      }
    }

    /// <summary>
    /// Excelブックのパスワード（３）
    /// </summary>
    public string BookPasswork3
    {
      get { return this.mBookPassword3; }
      set
      {
        if (string.Equals(this.mBookPassword3, value, StringComparison.Ordinal)) { return; }

        this.mBookPassword3 = value;
        this.OnPropertyChanged("BookPasswork3");
      }
    }

    /// <summary>
    /// Excelブックのパスワード（４）
    /// </summary>
    public string BookPasswork4
    {
      get { return this.mBookPassword4; }
      set
      {
        if (string.Equals(this.mBookPassword4, value, StringComparison.Ordinal)) { return; }

        this.mBookPassword4 = value;
        this.OnPropertyChanged("BookPasswork4");
      }
    }

    /// <summary>
    /// Excelブックのパスワード（５）
    /// </summary>
    public string BookPasswork5
    {
      get { return this.mBookPassword5; }
      set
      {
        if (string.Equals(this.mBookPassword5, value, StringComparison.Ordinal)) { return; }

        this.mBookPassword5 = value;
        this.OnPropertyChanged("BookPasswork5");
      }
    }

    /// <summary>
    /// Excelシートのパスワード（１）
    /// </summary>
    public string SheetPasswork1
    {
      get { return this.mSheetPassword1; }
      set
      {
        if (string.Equals(this.mSheetPassword1, value, StringComparison.Ordinal)) { return; }

        this.mSheetPassword1 = value;
        this.OnPropertyChanged("SheetPasswork1");
      }
    }

    /// <summary>
    /// Excelシートのパスワード（２）
    /// </summary>
    public string SheetPasswork2
    {
      get { return this.mSheetPassword2; }
      set
      {
        if (string.Equals(this.mSheetPassword2, value, StringComparison.Ordinal)) { return; }

        this.mSheetPassword2 = value;
        this.OnPropertyChanged("SheetPasswork2");
      }
    }

    /// <summary>
    /// Excelシートのパスワード（３）
    /// </summary>
    public string SheetPasswork3
    {
      get { return this.mSheetPassword3; }
      set
      {
        if (string.Equals(this.mSheetPassword3, value, StringComparison.Ordinal)) { return; }

        this.mSheetPassword3 = value;
        this.OnPropertyChanged("SheetPasswork3");
      }
    }

    /// <summary>
    /// Excelシートのパスワード（４）
    /// </summary>
    public string SheetPasswork4
    {
      get { return this.mSheetPassword4; }
      set
      {
        if (string.Equals(this.mSheetPassword4, value, StringComparison.Ordinal)) { return; }

        this.mSheetPassword4 = value;
        this.OnPropertyChanged("SheetPasswork4");
      }
    }

    /// <summary>
    /// Excelシートのパスワード（５）
    /// </summary>
    public string SheetPasswork5
    {
      get { return this.mSheetPassword5; }
      set
      {
        if (string.Equals(this.mSheetPassword5, value, StringComparison.Ordinal)) { return; }

        this.mSheetPassword5 = value;
        this.OnPropertyChanged("SheetPasswork5");
      }
    }

    /// <summary>
    /// 出力ファイル名。
    /// </summary>
    [XmlIgnore]
    private string fileName
    {
      get
      {
        // Example: Name "Daily" gives Daily.xml, while an empty name or the standard name gives
        // option.xml, because the getter maps an empty name to the standard text.
        if (Name != Properties.Resources.constOptionStandard)
        {
          return Name + ".xml";
        }
        else
        {
          return "option.xml";
        }
      }
    }

    /// <summary>
    /// 設定名を変更します。
    /// </summary>
    public void SetName(string name)
    {
      // Only the exact resource text is refused here; the Name setter has no such check, and
      // passing an empty name still leaves the set reading as the standard one.
      if (name == Properties.Resources.constOptionStandard)
      {
        throw new ApplicationException(string.Format(Properties.Resources.msg_reservedName, name));
      }

      Name = name;
    }

    /// <summary>
    /// Excelブックのパスワード一文字列にして取得します。
    /// </summary>
    /// <returns></returns>
    public string[] GetBookPasswords()
    {
      // Always five entries in slot order 1 to 5; a slot that was never set appears as a null
      // entry rather than being dropped.
      return new string[]
      {
        BookPasswork1,
        BookPasswork2,
        BookPasswork3,
        BookPasswork4,
        BookPasswork5
      };
    }

    /// <summary>
    /// Excelシートのパスワード一文字列にして取得します。
    /// </summary>
    /// <returns></returns>
    public string[] GetSheetPasswords()
    {
      // Same fixed five-entry layout as GetBookPasswords, with null entries for slots that were
      // never set.
      return new string[]
      {
        SheetPasswork1,
        SheetPasswork2,
        SheetPasswork3,
        SheetPasswork4,
        SheetPasswork5
      };
    }

    /// <summary>
    /// 選択された保存先フォルダを返します。
    /// </summary>
    public string GetResultFolderName()
    {
      string resultFolder = null;

      // Directory.Exists returns false for null, empty or inaccessible paths, so the default empty
      // ResultFolder always takes the fallback branch.
      if (Directory.Exists(ResultFolder))
      {
        resultFolder = ResultFolder;
      }
      else
      {
        //マイドキュメント直下のディレクトリ
        resultFolder = Path.Combine(
          Environment.GetFolderPath(Environment.SpecialFolder.Personal),
          "ExcelDiff"
          );

        // The fallback folder is created on first use; any exception from CreateDirectory reaches
        // the caller.
        if (!Directory.Exists(resultFolder))
        {
          Directory.CreateDirectory(resultFolder);
        }
      }

      return resultFolder;
    }

    /// <summary>
    /// 出力ファイル形式を返します。
    /// </summary>
    public ResultFormat GetResultFormat()
    {
      // Auto is resolved through the static ResultFormatAuto, which is shared by every set and
      // defaults to xlsm.
      if (ResultFormat == ResultFormat.Auto)
      {
        return ResultFormatAuto;
      }

      //それ以外
      return ResultFormat;
    }

    /// <summary>
    /// 比較結果シートが日本語か
    /// </summary>
    public bool IsJapResultSheet()
    {
      switch (ResultSheetLang)
      {
        case ResultSheetLang.Auto:
          // Only the exact culture name ja-JP counts as Japanese under Auto; any other UI
          // culture yields English.
          return Thread.CurrentThread.CurrentUICulture.ToString() == "ja-JP";
        case ResultSheetLang.Jap:
          return true;
        case ResultSheetLang.Eng:
          return false;
        // A value outside the three named members, such as a number cast to the enum, throws
        // instead of choosing a language.
        default:
          throw new ApplicationException();
      }
    }

    /// <summary>
    /// 比較結果シートを表示する言語
    /// </summary>
    public CurrentCulture GetResultSheetLangObject()
    {
      // The enum is passed through unresolved, including Auto, so EnumUtil.ToCulture decides how
      // Auto maps to a culture.
      return new CurrentCulture(EnumUtil.ToCulture(ResultSheetLang));
    }


    /// <summary>
    /// 指定したファイル名を読み込みます。
    /// </summary>
    public static OptionModel Read(string fileName)
    {
      // FileMode.Open throws when the file does not exist; the stream is disposed only after the
      // reader has finished.
      using (FileStream fs = new FileStream(fileName, FileMode.Open))
      {
        XmlSerializer xs = new XmlSerializer(typeof(OptionModel));
        // DTD processing is prohibited and no resolver is set, so a document containing a DOCTYPE
        // fails with an XmlException instead of being processed.
        XmlReaderSettings settings = new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null };
        using (XmlReader reader = XmlReader.Create(fs, settings))
        {
          // XmlSerializer runs the constructor first, so field initializers such as SaveResultCnt
          // 20 and ResultFileOpen true stay in effect for any element missing from the file; the
          // static ResultFormatAuto is neither read nor written.
          return (OptionModel)xs.Deserialize(reader);
        }
      }
    }

    /// <summary>
    /// 指定したフォルダにファイルを出力します。ファイル名は定数を指定してください。
    /// </summary>
    public void Write(string folderName)
    {
      // The local fileName shadows the private property, so the property is reached through this.
      string fileName = Path.Combine(folderName, this.fileName);
      Export(fileName);
    }

    /// <summary>
    /// 指定した名前でファイルを出力します。
    /// </summary>
    public void Export(string fileName)
    {
      // FileMode.Create overwrites any existing file of the same name rather than failing.
      using (FileStream fs = new FileStream(fileName, FileMode.Create))
      {
        XmlSerializer xs = new XmlSerializer(typeof(OptionModel));
        // Writes the public read/write properties, with Name written as its getter reports it, so
        // an unnamed set is saved under the standard name.
        xs.Serialize(fs, this);
      }
    }

    /// <summary>
    /// 指定したフォルダからファイルを削除します。
    /// </summary>
    public void DeleteFile(string folderName)
    {
      // The standard set cannot be deleted; because an empty name reads as the standard name, an
      // unnamed set is refused as well.
      if (Name == Properties.Resources.constOptionStandard)
      {
        throw new ApplicationException(Properties.Resources.msg_CanNotDelete);
      }

      string fileName = Path.Combine(folderName, this.fileName);
      // A missing file is not treated as an error; the call then does nothing.
      if (File.Exists(fileName))
      {
        File.Delete(fileName);
      }
    }

  }
}
