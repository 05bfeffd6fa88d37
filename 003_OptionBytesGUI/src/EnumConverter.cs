/*
 * Binds radio buttons' IsChecked to one shared value, each button passing its Tag as
 * ConverterParameter.
 */
using System;
using System.Globalization;
using System.Windows.Data;

namespace OptionBytesGUI
{
    //ラジオボタン用：Value（選択中のTag）とConverterParameter（ボタンのTag）の一致でチェック状態とする
    public class EnumConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // A null value leaves every button unchecked.
            return (value != null) && value.ToString() == (string)parameter;
        }

        //チェックされたボタンのTagをValueに戻す。外れたボタンは何もしない
        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return ((bool)value) ? parameter : Binding.DoNothing;
        }
    }
}
