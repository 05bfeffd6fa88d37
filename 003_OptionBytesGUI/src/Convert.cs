/*
 * Builds the WPF input controls for option-byte settings and ties them to the shared binding
 * dictionary. TypeList, TypeEnum and TypeValue each call the base CreateNVParam, then add a
 * ComboBox, a column of radio buttons or a hex text box one column right and one row below the
 * cell passed in. Every control binds to BindingData[key].Value and BindingData[key].Visibility,
 * where key is the Value.Bind string, so Value.Bind must be filled before these methods run.
 * ListItem supplies each choice's caption and the Tag that identifies it.
 */
using System;
using System.Collections.ObjectModel;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Data;

namespace OptionBytesGUI
{
    /// <summary>
    /// One selectable choice: Val gives the shown value and caption, and Tag identifies the choice
    /// both in bindings and in the later option-byte lookup.
    /// </summary>
    public class ListItem
    {
        [System.Xml.Serialization.XmlElement]
        public Val Val { get; set; }
        [System.Xml.Serialization.XmlElement]
        public string Tag { get; set; }

        //共通：リストコンボボックス作成
        public ComboBoxItem CreateListItem()
        {
            // The caption for Val value "3" and text "Low" reads "[3] Low"; Tag is copied so the
            // ComboBox's SelectedValuePath "Tag" yields it.
            return new ComboBoxItem()
            {
                Content = new TextBlock()
                {
                    Text = "[" + Val.Value + "] " + Val.Text,
                    TextWrapping = TextWrapping.Wrap
                },
                Tag = Tag
            };
        }
        //Enum：ラジオリストボタン作成
        public RadioButton CreateRadioItem(string bindName)
        {
            // Two-way with a PropertyChanged trigger, so checking a button writes back through
            // EnumConverter to the parameter's Value at once; the converter receives this item's
            // Tag as its parameter.
            Binding bindCheck = new Binding
            {
                Path = new PropertyPath("BindingData[" + bindName + "].Value"),
                Mode = BindingMode.TwoWay,
                Converter = new EnumConverter(),
                ConverterParameter = Tag,
                UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged,
            };
            Binding bindVisibility = new Binding
            {
                Path = new PropertyPath("BindingData[" + bindName + "].Visibility"),
                UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged,
            };

            RadioButtonEnterSelect rb = new RadioButtonEnterSelect();

            rb.Content = new TextBlock()
            {
                Text = "[" + Val.Value + "] " + Val.Text,
                TextWrapping = TextWrapping.Wrap
            };

            rb.IsChecked = true;
            rb.SetBinding(RadioButton.IsCheckedProperty, bindCheck);
            rb.SetBinding(RadioButton.VisibilityProperty, bindVisibility);

            return rb;
        }

    }

    public class TypeList : NVParam
    {
        public ObservableCollection<ListItem> Items { get; set; }

        public override void CreateNVParam(int row, int column, ref Grid gd)
        {
            base.CreateNVParam(row, column, ref gd);

            //ComboBox作成
            ComboBox cb = new ComboBox();
            cb.IsEnabled = ChkAccess();

            // No mode is set, but ComboBox.SelectedValue binds two-way by default in WPF, so
            // picking an item writes its Tag into the parameter's Value.
            Binding bindCheck = new Binding
            {
                Path = new PropertyPath("BindingData[" + Value.Bind + "].Value"),
            };
            Binding bindVisibility = new Binding
            {
                Path = new PropertyPath("BindingData[" + Value.Bind + "].Visibility"),
                UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged,
            };

            // Tag is the same string ChangeOptionByteParam later matches against Items to get the
            // numeric value.
            cb.SelectedValuePath = "Tag";
            cb.SetBinding(ComboBox.SelectedValueProperty, bindCheck);
            cb.SetBinding(ComboBox.VisibilityProperty, bindVisibility);

            foreach (ListItem item in Items)
            {
                ComboBoxItem cbi = item.CreateListItem();
                cb.Items.Add(cbi);
            }
            Grid.SetColumn(cb, column + 1);
            Grid.SetRow(cb, row + 1);
            cb.Margin = new Thickness(1, 3, 1, 3);
            gd.Children.Add(cb);
        }
    }

    public class TypeEnum : NVParam
    {
        public ObservableCollection<ListItem> Items { get; set; }

        public override void CreateNVParam(int row, int column, ref Grid gd)
        {
            // Inner single-column grid with one row per radio button; three items fill rows 0, 1
            // and 2.
            Grid enumgd = new Grid();

            base.CreateNVParam(row, column, ref gd);

            int radioListCount = 0;
            //ラジオボタン生成
            foreach (ListItem item in Items)
            {
                RadioButton inner_rb = item.CreateRadioItem(Value.Bind);
                inner_rb.IsEnabled = ChkAccess();
                inner_rb.Margin = new Thickness(1, 3, 1, 3);
                enumgd.RowDefinitions.Add(new RowDefinition());
                Grid.SetColumn(inner_rb, 0);
                Grid.SetRow(inner_rb, radioListCount);
                enumgd.Children.Add(inner_rb);
                radioListCount++;
            }
            // Visibility is bound on each radio button rather than on this inner grid.
            Grid.SetColumn(enumgd, column + 1);
            Grid.SetRow(enumgd, row + 1);
            gd.Children.Add(enumgd);
        }
    }

    /// <summary>
    /// A hex value field; with an Equation, the label beside it shows value * multiplier + offset.
    /// </summary>
    public class TypeValue : NVParam
    {
        [System.Xml.Serialization.XmlElement]
        public Equation Equation { get; set; }

        public override void CreateNVParam(int row, int column, ref Grid gd)
        {
            base.CreateNVParam(row, column, ref gd);

            //TextBox作成
            StackPanel sp = new StackPanel() { Orientation = Orientation.Horizontal };
            TextBoxEquation tb = new TextBoxEquation();
            tb.IsEnabled = ChkAccess();
            tb.MinWidth = 80;
            tb.Margin = new Thickness(1, 3, 1, 3);
            sp.Children.Add(tb);
            // Without an Equation no label is created and only the raw hex value is shown.
            if (Equation != null)
            {
                // Set before the Text binding is attached, so any text the binding delivers
                // computes the label with these values.
                tb.multiplier = Common.CnvHexStr2Uint(Equation.multiplier);
                tb.offset = Common.CnvHexStr2Uint(Equation.offset);
                tb.Label = new Label();
                sp.Children.Add(tb.Label);
            }

            // TextBox.Text binds two-way by default and updates its source on lost focus, so Value
            // changes when the box loses focus, not on each keystroke.
            Binding bindText = new Binding
            {
                Path = new PropertyPath("BindingData[" + Value.Bind + "].Value"),
            };
            Binding bindVisibility = new Binding
            {
                Path = new PropertyPath("BindingData[" + Value.Bind + "].Visibility"),
                UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged,
            };
            tb.SetBinding(TextBox.TextProperty, bindText);
            // Bound on the panel so the text box and its label hide together.
            sp.SetBinding(StackPanel.VisibilityProperty, bindVisibility);

            Grid.SetColumn(sp, column + 1);
            Grid.SetRow(sp, row + 1);
            gd.Children.Add(sp);
        }
    }
}
