/*
 * Drives the option-byte editor window. On load it deserializes the XML at App.xmlFilePath,
 * registers a Paramter under a counter key for each displayed setting, passes the settings to
 * CreateSetting and the result grid to OptionBytesMakerUser, then applies the starting visibility.
 * Later edits arrive through ChangeValueEvent: a PCROP reference re-evaluates every dependent's
 * visibility while the UI is locked, and any other setting writes only its own bits. Each write
 * goes to the first OptionBytesMaker that accepts it, after which the makers are shown again.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Collections.ObjectModel;
using System.Security.Cryptography;
using System.ComponentModel;
using System.Windows.Input;

using System.IO;
using System.Xml;
using System.Xml.Serialization;

using System.Xaml;

namespace OptionBytesGUI
{
    /// <summary>
    /// MainWindow.xaml の相互作用ロジック
    /// </summary>
    public partial class MainWindow : Window
    {
        public BindItem NvBindingData;
        public AppSetting ss;

        /// <summary>
        /// Passed to OptionBytesMakerUser.Init and searched in order by ChangeOptionByteParam.
        /// </summary>
        public List<OptionBytesMaker> obmList = new List<OptionBytesMaker>();

        public MainWindow()
        {
            InitializeComponent();
        }
        
        string xmlFile;
        const string xmlVal = "Val_";

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ss = new AppSetting();

            //XMLパース失敗時
            try
            {
                // Any exception here, such as a missing path, a missing file, malformed XML or
                // absent channel data, shows a message box and closes the window.
                LoadData(ref ss);
            }
            catch (Exception f)
            {
                MessageBox.Show(f.Message, Title, MessageBoxButton.OK, MessageBoxImage.Error);
                Close();
                return;
            }

            // SetBinding fills each Value.Bind key that the generated controls bind to, so it runs
            // before CreateSetting; DataContext then points at the same dictionary.
            SetBinding(ss);

            ss.CreateSetting(ref NVSetting);

            this.DataContext = NvBindingData;

            OptionBytesMakerUser.Init(ref obmList, ref ResultGrid, ss.Head.BankStatus, NvBindingData.BindingData);
            // Runs after Init so the initial values are pushed into the option bytes once the
            // makers exist.
            VisibilityChangeAll();
        }

        private void LoadData(ref AppSetting ss)
        {
            //XMLのパス確認
            if (App.xmlFilePath != null)
            {
                xmlFile = System.IO.Path.GetFullPath(App.xmlFilePath);
            }
            else
            {
                throw new Exception("XMLが指定されていません");
            }

            if (!File.Exists(xmlFile))
            {
                throw new Exception("指定したXMLが存在しません：「" + xmlFile + "」");
            }

            //XMLパース
            XmlSerializer serializer = new XmlSerializer(typeof(AppSetting));

            XmlReaderSettings settings = new XmlReaderSettings();
            // Characters outside the XML character range no longer stop parsing.
            settings.CheckCharacters = false;

            using (StreamReader sr = new StreamReader(xmlFile, Encoding.UTF8))
            {
                using (XmlReader xmlReader = XmlReader.Create(sr, settings))
                {
                    ss = (AppSetting)serializer.Deserialize(xmlReader);
                }
            }
            if (ss.Channel.ChannelSettings == null)
            {
                throw new Exception("XMLの読込みに失敗しました：「" + xmlFile + "」");
            }
        }

        private void SetBinding(AppSetting appset)
        {
            NvBindingData = new BindItem();

            // One counter across all channels keeps keys unique: two displayed settings in the
            // first channel and one in the second get keys "0", "1" and "2".
            int bindingAreaCount = 0;

            foreach (ChannelSettings cs in appset.Channel.ChannelSettings)
            {
                foreach (NVParam nv in cs.Settings)
                {
                    if (nv.Display.Flg == true)
                    {

                        if (nv.Value == null)
                        {
                            //配置しているのに値がないときは、Default値を設定（0とした）
                            nv.Value = new Value();
                            nv.Value.Text = "0";
                        }

                        // pcropReference and reserve become true whenever the reference or reserve
                        // attribute is present, whatever its text.
                        Paramter param = new Paramter()
                            {
                                Visibility = System.Windows.Visibility.Visible,
                                Value = nv.Value.Text,
                                Address = cs.Parameters.GetUintAddress,
                                BitOffset = nv.GetUintBitOffset(),
                                BitWidth = nv.GetUintBitWidth(),
                                pcropReference = (nv.reference == null) ? false : true,
                                pcrop = nv.pcrop,
                                reserve = (nv.Display.reserve == null) ? false : true,
                            };

                        // List and enum settings copy their choices so ChangeOptionByteParam can
                        // turn the stored Tag into a number; other types keep Items null.
                        if (nv.GetType() == typeof(TypeList))
                        {
                            param.Items = new ObservableCollection<ListItem>();
                            foreach (ListItem item in ((TypeList)nv).Items)
                            {
                                param.Items.Add(item);
                            }
                        }
                        else if (nv.GetType() == typeof(TypeEnum))
                        {
                            param.Items = new ObservableCollection<ListItem>();
                            foreach (ListItem item in ((TypeEnum)nv).Items)
                            {
                                param.Items.Add(item);
                            }
                        }

                        string bindkey = bindingAreaCount.ToString();
                        NvBindingData.BindingData.Add(bindkey, param);
                        nv.Value.Bind = bindkey;
                        bindingAreaCount++;
                        // Subscribed after the initializer assigned Value, so the starting value
                        // does not raise the handler.
                        param.ChangeValueEvent += new EventHandler(ValueChangeEventHandler);
                    }
                }
            }
        }

        /// <summary>
        /// Collapses reserved entries and lets each PCROP reference set its dependents through
        /// VisibilityChange, which also writes every entry; only when no reference exists is every
        /// entry written directly.
        /// </summary>
        private void VisibilityChangeAll()
        {
            bool chkPcropCheckEnd = false;

            foreach (var item in NvBindingData.BindingData.AsEnumerable())
            {
                //Display属性：予約のケースはCollapsedでPCROP制御から弾く
                if (item.Value.reserve)
                {
                    item.Value.Visibility = System.Windows.Visibility.Collapsed;
                }

                if (item.Value.pcropReference == true)
                {
                    // A reference value of 0 counts as PCROP off, and any other number as on.
                    VisibilityChange(Common.CnvHexStr2Uint(item.Value.Value) != 0);
                    chkPcropCheckEnd = true;
                }
            }

            //PCRPの制御なしでGUI画面のすべてをチェック時用
            if(chkPcropCheckEnd == false)
            {
                foreach (var item in NvBindingData.BindingData.AsEnumerable())
                {
                    ChangeOptionByteParam(item.Value);
                }
            }
        }

        private void Window_Closing(object sender, CancelEventArgs e)
        {
        }

        /// <summary>
        /// A PCROP reference change rewrites visibility and bytes for every entry under LockUI; any
        /// other change writes only that setting.
        /// </summary>
        private async void ValueChangeEventHandler(object sender, EventArgs e)
        {
            //値取得
            Paramter param = (Paramter)sender;

            //PCROP値で表示/非表示を切替えるパラメータの場合
            if (param.pcropReference)
            {
                //UIのブロック
                await LockUI(async () => {
                    //IOバックグラウンド実行での取得
                    await ValueChangeExec(param);
                });
            }
            else
            {
                //オプションバイト作成（すべての値）
                ChangeOptionByteParam(param);
            }

            return;
        }

        private async Task ValueChangeExec(Paramter param)
        {
            VisibilityChange(Common.CnvHexStr2Uint(param.Value) != 0);
        }

        private async Task LockUI(Func<Task> func)
        {
            //トップレベルの要素取得
            var topElement = (UIElement)VisualTreeHelper.GetChild(this, 0);

            //現在の状態を保存
            bool oldEnabled = topElement.IsEnabled;
            var oldCursor = Cursor;
            try
            {
                //無効にする
                Cursor = Cursors.Wait;
                topElement.IsEnabled = false;

                //処理実行
                await func();
            }
            finally
            {
                //元に戻す
                topElement.IsEnabled = oldEnabled;
                Cursor = oldCursor;
            }

        }

        private void VisibilityChange(bool pcropVisible)
        {
            foreach (KeyValuePair<string, Paramter> kvp in NvBindingData.BindingData)
            {
                //PCROPがTRUEの処理、Address無しは除外する（NVSetting生成時の共通処理部分で作成する）
                if (kvp.Value.pcropReference == false && kvp.Value.pcrop != null)
                {
                    if ("0" == kvp.Value.pcrop)
                    {
                        kvp.Value.Visibility = pcropVisible ? Visibility.Collapsed : Visibility.Visible;
                    }
                    else if ("1" == kvp.Value.pcrop)
                    {
                        kvp.Value.Visibility = pcropVisible ? Visibility.Visible : Visibility.Collapsed;
                    }
                }

                //オプションバイト生成
                ChangeOptionByteParam(kvp.Value);
            }
        }

        private void ChangeOptionByteParam(Paramter param)
        {
            //Visbility Collapsedは（画面に表示しない＝参照されない）はオプションバイトを上書きせず初期値とする
            if (param.Visibility == Visibility.Visible || param.reserve == true)
            {
                uint setvar = 0;
                string setstr = param.Value;

                // Without Items the Value string goes through CnvHexStr2Uint; with Items, Value
                // "B" picks the item tagged "B", and no match leaves 0.
                if (param.Items == null)
                {
                    setvar = Common.CnvHexStr2Uint(setstr);
                }
                else
                {
                    foreach (ListItem item in param.Items)
                    {
                        if (item.Tag == setstr)
                        {
                            setvar = item.Val.GetUintValue;
                            break;
                        }
                    }
                }

                foreach (OptionBytesMaker obm in obmList)
                {
                    // The first maker whose ChangeOptionByte returns true takes the write; later
                    // makers are not tried.
                    if (obm.ChangeOptionByte(param.Address, param.BitOffset, param.BitWidth, setvar))
                    {
                        break;
                    }
                }
                //GridにStringのByte配列をBindingさせる。
                OptionBytesMakerUser.Show(obmList);
            }
        }
    }
}
