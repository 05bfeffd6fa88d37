/*
 * Holds one setting read from XML. Its attributes stay as text and are converted from hex only
 * when asked. CreateNVParam adds the setting's name label on the first of the two rows the caller
 * reserved, and subclasses override it. The label's visibility follows the BindingData entry keyed
 * by Value.Bind, resolved against the DataContext the grid passes down.
 */
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows;

using System.Xml.Serialization;

namespace OptionBytesGUI
{
    /// <summary>
    /// One setting of a register: its bits (BitOffset, BitWidth; hex) at the register's address.
    /// reference marks the PCROP flag; pcrop "0"/"1" ties a setting to that flag.
    /// </summary>
    public class NVParam
    {
        [XmlAttribute("name")]
        public string Name { get; set; }
        [XmlAttribute("bitOffset")]
        public string BitOffset { get; set; }
        [XmlAttribute("bitWidth")]
        public string BitWidth { get; set; }
        //"R"は読出し専用（操作不可）
        [XmlAttribute("access")]
        public string Access { get; set; }
        [XmlAttribute]
        public string reference { get; set; }
        [XmlAttribute]
        public string pcrop { get; set; }

        [XmlElement]
        public Display Display { get; set; }
        [XmlElement]
        public Value Value { get; set; }

        public uint GetUintBitOffset()
        {
            // Hex text, so "F" gives 15; a missing attribute gives 0.
            return Common.CnvHexStr2Uint(this.BitOffset);
        }
        public uint GetUintBitWidth()
        {
            return Common.CnvHexStr2Uint(this.BitWidth);
        }

        //共通：設定名のラベル作成
        public virtual void CreateNVParam(int row, int column, ref Grid gd)
        {
            Label lb = new Label()
            {
                Content = new TextBlock() { Text = Name }
            };
            lb.SetBinding(Label.VisibilityProperty, new Binding
            {
                Path = new PropertyPath("BindingData[" + Value.Bind + "].Visibility"),
                UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged,
            });
            Grid.SetColumn(lb, column);
            Grid.SetRow(lb, row);
            Grid.SetColumnSpan(lb, 2);
            gd.Children.Add(lb);
        }

        public bool ChkAccess()
        {
            // Any other value, null included, counts as writable.
            return Access != "R";
        }
    }
}
