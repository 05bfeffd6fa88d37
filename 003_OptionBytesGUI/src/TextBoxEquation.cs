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

        public Label Label { get; set; }
        public uint multiplier { get; set; }
        public uint offset { get; set; }
        public uint max { get; set; }
        public uint min { get; set; }
    }
}
