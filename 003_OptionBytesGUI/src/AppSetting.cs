/*
 * Maps the settings XML onto Head and Channel objects and turns the channel part into one WPF
 * grid. CreateSetting walks the registers in file order, adds a bold title row for each, then lets
 * every setting whose Display flag is set draw itself into two new rows. The XmlArrayItem
 * attributes on Settings choose the setting subclass by element name, so each item's own
 * CreateNVParam decides which control appears.
 */
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;

using System.Xml.Serialization;

namespace OptionBytesGUI
{
    //XMLルート：Head（デバイス情報とバンク）とChannel（設定）
    [XmlRoot("AppSetting")]
    public class AppSetting
    {
        [XmlElement]
        public Head Head { get; set; }
        [XmlElement]
        public Channel Channel { get; set; }

        /// <summary>
        /// Builds one grid of all settings into the scroll viewer: a title row for each register,
        /// then two rows (label, control) for each displayed setting.
        /// </summary>
        public void CreateSetting(ref ScrollViewer sv)
        {
            // Column 0 is a fixed 20-pixel indent and column 1 takes the rest; titles and setting
            // labels span both.
            Grid gd = new Grid();
            gd.ColumnDefinitions.Add(new ColumnDefinition() { Width = new GridLength(20) });
            gd.ColumnDefinitions.Add(new ColumnDefinition());

            // Counts the grid rows used so far: a register with two displayed settings takes rows
            // 0 to 4, and the next title lands on row 5.
            int row = 0;
            // Channel.ChannelSettings and each Settings must be non-null here, or the foreach
            // throws.
            foreach (ChannelSettings cs in Channel.ChannelSettings)
            {
                gd.RowDefinitions.Add(new RowDefinition() { Height = GridLength.Auto });
                Label title = new Label()
                {
                    Content = new TextBlock() { Text = cs.Parameters.Name + " [" + cs.Parameters.Address + "]" },
                    FontWeight = FontWeights.Bold
                };
                Grid.SetRow(title, row);
                Grid.SetColumnSpan(title, 2);
                gd.Children.Add(title);
                row++;

                foreach (NVParam nv in cs.Settings)
                {
                    //バインド済み（Display=true）のみ配置
                    if (nv.Display.Flg == true)
                    {
                        gd.RowDefinitions.Add(new RowDefinition() { Height = GridLength.Auto });
                        gd.RowDefinitions.Add(new RowDefinition() { Height = GridLength.Auto });
                        nv.CreateNVParam(row, 0, ref gd);
                        row += 2;
                    }
                }
            }
            sv.Content = gd;
        }
    }

    public class Channel
    {
        //要素なしはnull（LoadDataで読込み失敗とする）
        [XmlElement]
        public ChannelSettings[] ChannelSettings { get; set; }
    }

    //1レジスタ分：Parametersのアドレスに対して各設定のビット位置を持つ
    public class ChannelSettings
    {
        [XmlElement]
        public Parameters Parameters { get; set; }

        [XmlArrayItem(typeof(TypeList))]
        [XmlArrayItem(typeof(TypeEnum))]
        [XmlArrayItem(typeof(TypeValue))]
        public ObservableCollection<NVParam> Settings { get; set; }
    }
}
