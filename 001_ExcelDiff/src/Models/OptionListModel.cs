/*
 * Keeps one shared, in-memory list of option presets that mirrors a folder of option files under
 * the user's application-data directory, and tracks which preset is selected. The private
 * constructor loads every file in that folder, creates a default preset when the folder holds
 * none, and picks the last-used or standard preset. Add, Delete, Copy, Rename, Export and Import
 * ask the user for names or files, go through the private add and remove helpers that change the
 * folder and the list together, and show any exception as a message instead of throwing it.
 */
using ExcelDiff.Extentions;
using ExcelDiff.Models.Base;
using ExcelDiffCmn.Extentions;
using LibMessage;
using System;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace ExcelDiff.Models
{
    /// <summary>
    /// オプションのリスト
    /// </summary>
    public class OptionListModel : PropertyChangedBase
    {
        /// <summary>コンストラクタ用ロックオブジェクト</summary>
        private static object lockObject = new object();
        private OptionModel _CurrentItem;
        /// <summary>現在選択されたオプション</summary>
        public OptionModel CurrentItem
        {
            get { return _CurrentItem; }
            set
            {
                // Equal values return early, so PropertyChanged fires only on a real change and
                // the settings handler is not run for a repeated selection.
                if (object.Equals(_CurrentItem, value))
                    return;

                _CurrentItem = value;
                OnPropertyChanged("CurrentItem");
            }
        }
        /// <summary>
        /// This folder holds one file per preset. It is set once in the constructor and used by
        /// every read, write and delete.
        /// </summary>
        private string folderName;
        private static OptionListModel instance;
        public static OptionListModel GetInstance()
        {
            if (instance == null)
            {
                lock (lockObject)
                {
                    instance = new OptionListModel();
                }
            }
            return instance;
        }
        /// <summary>
        /// This is the bindable list of presets. add and remove keep it matched with the files in
        /// folderName, while ReLoad rebuilds it from the folder.
        /// </summary>
        public BindingList<OptionModel> List = new BindingList<OptionModel>();
        private OptionListModel()
        {
            folderName = Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                "SYSALIO SYSTEMS", "ExcelDiff", "Option"
            );
            if (!Directory.Exists(folderName))
                Directory.CreateDirectory(folderName);

            foreach (var file in Directory.GetFiles(folderName))
            {
                List.Add(OptionModel.Read(file));
            }

            // When the folder is empty, one default preset is written to disk through add, so the
            // list is never empty after construction.
            if (!List.Any())
            {
                add(new OptionModel());
            }

            // Selection prefers the name stored in settings from the last session, then the preset
            // named by the standard-option resource. If neither is found, CurrentItem stays null.
            var f = List.Where(a => a.Name == Properties.Settings.Default.lastOptionName).FirstOrDefault();
            if (f == null)
                f = List.Where(a => a.Name == Properties.Resources.constOptionStandard).FirstOrDefault();

            CurrentItem = f;

            // The handler is subscribed only after the initial selection, so loading does not
            // rewrite the stored name. Later changes record the new selection's name, or null when
            // nothing is selected.
            PropertyChanged += (s, e) =>
            {
                if(e.PropertyName== "CurrentItem")
                    Properties.Settings.Default.lastOptionName = CurrentItem?.Name;
            };
        }

        /// <summary>
        /// オプションをファイルとして保存する（すべて）
        /// </summary>
        public void Save()
        {
            // ToList takes a snapshot, and each preset in it is written back to the folder.
            List.ToList().ForEach(
                    a => a.Write(folderName)
                );
        }
        /// <summary>
        /// オプションをリロードする
        /// </summary>
        public void ReLoad()
        {
            // The name is captured before Clear because the old objects are replaced by new ones
            // read from disk. Selection is therefore restored by name, and falls back to the
            // standard preset.
            var lastOption = CurrentItem.Name;
            List.Clear();
            // Files are re-read without the duplicate check in add, and nothing is written back.
            foreach (var file in Directory.GetFiles(folderName))
            {
                List.Add(OptionModel.Read(file));
            }
            CurrentItem = List.Where(a => a.Name == lastOption).FirstOrDefault();
            if (CurrentItem == null)
            {
                CurrentItem = List.Where(a => a.Name == Properties.Resources.constOptionStandard).FirstOrDefault();
            }
        }
        /// <summary>
        /// オプションを追加する
        /// </summary>
        public void Add()
        {
            try
            {
                // An empty or null result ends the action without creating anything.
                var name = MyMessage.InputBox(Properties.Resources.msg_InputOptionName, "");
                if (string.IsNullOrEmpty(name))
                    return;

                var addItem = new OptionModel();
                addItem.SetName(name);
                // add writes the file before listing the preset. If a file with that name already
                // exists, add throws, the catch shows the message, and the selection is left
                // unchanged.
                add(addItem);
                CurrentItem = addItem;
            }
            catch (Exception e)
            {
                MyMessage.ShowException(e);
            }
        }
        /// <summary>
        /// オプションを削除する
        /// </summary>
        /// <param name="name">削除するオプション名</param>
        public void Delete(string name)
        {
            try
            {
                var delItem = List.Where(a => a.Name == name).FirstOrDefault();
                if (delItem == null)
                    return;

                // The index is taken before removal so the neighbour above can be selected. For
                // example, deleting B from A, B, C selects A, while deleting A at index 0 selects
                // the new first item, B. If the list becomes empty, List[0] throws and the catch
                // reports it.
                var index = List.IndexOf(delItem);
                remove(delItem);
                if (index > 0)
                    CurrentItem = List[index - 1];
                else
                    CurrentItem = List[0];
            }
            catch (Exception e)
            {
                MyMessage.ShowException(e);
            }
        }
        /// <summary>
        /// オプションコピー
        /// </summary>
        /// <param name="fromName">コピー元のオプション名</param>
        public void Copy(string fromName)
        {
            try
            {
                // The proposed copy name is derived from fromName and the names already in use. It
                // is only a default that the user may edit.
                var toName = fromName.GetNextIncrementCopy(List.Select(a => a.Name));
                toName = MyMessage.InputBox(Properties.Resources.msg_InputOptionName, toName);
                if (string.IsNullOrEmpty(toName))
                    return;

                var srcOption = List.Where(a => a.Name == fromName).FirstOrDefault();
                if (srcOption == null)
                    return;

                // Only the clone is renamed, so the source preset and its file stay as they are.
                var newOption = srcOption.Clone<OptionModel>();
                newOption.SetName(toName);
                add(newOption);

                CurrentItem = newOption;
            }
            catch (Exception e)
            {
                MyMessage.ShowException(e);
            }
        }
        /// <summary>
        /// オプションの名前変更
        /// </summary>
        /// <param name="fromName">変更前の名前</param>
        public void Rename(string fromName)
        {
            try
            {
                var toName = MyMessage.InputBox(Properties.Resources.msg_InputOptionName, fromName);
                if (string.IsNullOrEmpty(toName))
                    return;

                var srcOption = List.Where(a => a.Name == fromName).FirstOrDefault();
                if (srcOption == null)
                    return;

                // The old file is deleted before the renamed copy is added; if add then throws on
                // a duplicate name, the original preset is written back and added to the list again.
                remove(srcOption);

                // The clone carries the new name while the source object keeps its old one. This
                // lets the catch below add the source back under its original name.
                var newOption = srcOption.Clone<OptionModel>();
                newOption.SetName(toName);
                try
                {
                    add(newOption);
                }
                catch
                {
                    add(srcOption);
                    throw;
                }
                CurrentItem = newOption;


            }
            catch (Exception e)
            {
                MyMessage.ShowException(e);
            }
        }
        /// <summary>
        /// オプションをエクスポートする
        /// </summary>
        /// <param name="name">オプション名</param>
        public void Export(string name)
        {
            try
            {
                var item = List.Where(a => a.Name == name).FirstOrDefault();
                if (item == null)
                    return;

                using (var dialog = new SaveFileDialog())
                {
                    dialog.Filter = Properties.Resources.FilterXml;
                    // Only an OK result passes the chosen path to the preset's own Export. The
                    // filter comes from a resource string.
                    if (dialog.ShowDialog() == DialogResult.OK)
                    {
                        item.Export(dialog.FileName);
                    }
                }
            }
            catch (Exception e)
            {
                MyMessage.ShowException(e);
            }
        }
        /// <summary>
        /// オプションをインポートする
        /// </summary>
        public void Import()
        {
            try
            {
                using (var dialog = new OpenFileDialog())
                {
                    dialog.Filter = Properties.Resources.FilterXml;
                    if (dialog.ShowDialog() == DialogResult.OK)
                    {
                        // The imported preset keeps the name read from the file, so add rejects it
                        // when a preset file with that name already exists. Unlike Add and Copy,
                        // Import does not select the new preset.
                        var item = OptionModel.Read(dialog.FileName);
                        add(item);
                    }
                }
            }
            catch (Exception e)
            {
                MyMessage.ShowException(e);
            }
        }
        /// <summary>
        /// オプションを追加する
        /// </summary>
        private void add(OptionModel option)
        {
            // The duplicate test looks in the folder, not in List, for a file named after the
            // preset plus .xml. It throws before anything is written or listed, so the folder and
            // the list stay matched.
            if (Directory.GetFiles(folderName, option.Name + ".xml").Any())
            {
                throw new ApplicationException(Properties.Resources.msg_sameName1);
            }
            option.Write(folderName);
            List.Add(option);
        }
        /// <summary>
        /// オプションを削除する（ファイル含む）
        /// </summary>
        private void remove(OptionModel option)
        {
            // The file is deleted first, so if that deletion throws, the preset stays in List.
            option.DeleteFile(folderName);
            List.Remove(option);
        }
    }
}
