/*
 * Makes a radio button check itself when Return is released while it has focus, so a choice can be
 * picked from the keyboard; an already checked button is left as is.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;

using System.Xml.Serialization;

namespace OptionBytesGUI
{
    //ラジオボタンのキーダウン（Enter等）があった時にチェック状態にするクラス
    class RadioButtonEnterSelect : RadioButton
    {
        protected override void OnKeyUp(KeyEventArgs e)
        {
            base.OnKeyUp(e);

            if (e.Key == Key.Return && this.IsFocused)
            {
                if (this.IsChecked == false)
                {
                    this.IsChecked = true;
                }
            }
        }
    }
}
