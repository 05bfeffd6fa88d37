/*
 * A text box that selects all its text on focus and, once a Label is attached, shows the entered
 * hex number as value times multiplier plus offset.
 */
using System.Windows.Controls;
using System.Windows;
 
using System.Xml.Serialization;



namespace OptionBytesGUI
{
    public class TextBoxEquation : TextBox
    {
        //テキストボックスを選択したら対象Textを全選択状態とする
        protected override void OnGotFocus(RoutedEventArgs e)
        {
            base.OnGotFocus(e);
            this.SelectAll();
        }

        //入力値（Hex）に式を当てはめてLabelに表示する
        protected override void OnTextChanged(TextChangedEventArgs e)
        {
            base.OnTextChanged(e);
            uint val;
            if (Label != null && uint.TryParse(Text, System.Globalization.NumberStyles.HexNumber, null, out val))
            {
                // Input "10" with multiplier 2 and offset 1 gives 16*2+1 = 33, shown as
                // 0x00000021; empty text or a "0x" prefix fails the parse and leaves the label
                // unchanged.
                Label.Content = "0x" + (val * multiplier + offset).ToString("X8");
            }
        }

        public Label Label { get; set; }
        public uint multiplier { get; set; }
        public uint offset { get; set; }
        public uint max { get; set; }
        public uint min { get; set; }
    }
}
