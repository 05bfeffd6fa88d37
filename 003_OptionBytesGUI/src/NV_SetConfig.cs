/*
 * Holds the runtime model behind the generated controls: BindItem maps a string key to a Paramter,
 * and each Paramter carries the bound Value and Visibility plus the address, bit offset, bit width
 * and PCROP flags used when writing option bytes. Changing Value raises ChangeValueEvent, which is
 * how the main window learns of edits.
 */
using System;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;

using System.Xml.Serialization;

using System.ComponentModel;   //別ソースINotifyPののため

namespace OptionBytesGUI
{
    public class SaveBindParam
    {
        public String Name { get; set; }
        public String Value { get; set; }
    }

    public class SaveBindCh
    {
        public ObservableCollection<SaveBindParam> BindingData { get; set; }

        public SaveBindCh()
        {
            // Created here so callers can add entries without a null check.
            BindingData = new ObservableCollection<SaveBindParam>();
        }
    }

    public enum SwState
    {
        ON,
        OFF,
    }

    public class Paramter : BindableBase
    {
        private Visibility _Visibility;
        public Visibility Visibility
        {
            get { return _Visibility; }
            set
            {
                SetProperty(ref _Visibility, value);
            }
        }

        private string _Value;
        public string Value
        {
            get { return _Value; }
            set
            {
                // ChangeValueEvent fires only when SetProperty reports a real change, so assigning
                // the same string again raises nothing.
                if (SetProperty(ref _Value, value))
                {
                    //ChangeValueEventが使われてるかチェック
                    if (ChangeValueEvent != null)
                    {
                        ChangeValueEvent(this, new EventArgs());
                    }
                }
            }
        }

        //XMLフォーマット
        public ObservableCollection<ListItem> Items { get; set; }

        //ダンプ用
        public uint Address { get; set; }
        public uint BitOffset { get; set; }
        public uint BitWidth { get; set; }
        /// <summary>
        /// True when this entry's value drives the visibility of others; pcrop holds "0" or "1" for
        /// the entries that depend on it.
        /// </summary>
        public bool pcropReference { get; set; }
        public string pcrop { get; set; }
        public bool reserve { get; set; }

        public event EventHandler ChangeValueEvent; //標準デリゲート
    }

    public class BindItem
    {
        //バインディングのKeyをStringとして、便宜的にここに置いているだけ
        //  理由としてはこれでないと、新規を加えるのに、XAML, GridBinding、それに紐づくModelクラスなどが必要になるため
        public Dictionary<string, Paramter> BindingData { get; set; }
        public BindItem()
        {
            BindingData = new Dictionary<string, Paramter>();
        }
    }
}
