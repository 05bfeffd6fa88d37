using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows.Controls;
using System.Windows.Data;

namespace OptionBytesGUI
{
    /// <summary>
    /// The option bytes of one bank (BankStatus): Size bytes from Address, first all ErasedValue.
    /// </summary>
    public class OptionBytesMaker : BindableBase
    {
        public string Name { get; set; }
        public uint Address { get; set; }
        public byte[] Data { get; set; }

        //Gridに表示するHex文字列（Showで更新）
        private string[] _StrData;
        public string[] StrData
        {
            get { return _StrData; }
            set { SetProperty(ref _StrData, value); }
        }

        public OptionBytesMaker(BankStatus bs)
        {
            Name = bs.Parameters.Name;
            Address = bs.Parameters.GetUintAddress;
            Data = new byte[bs.Parameters.GetUintSize];
            for (int i = 0; i < Data.Length; i++)
            {
                Data[i] = bs.GetByteErasedValue;
            }
        }

        /// <summary>
        /// Writes the low bitWidth bits of value from bit bitOffset of address on (little endian)
        /// and returns true; false, writing nothing, when those bits are not all in this bank.
        /// </summary>
        public bool ChangeOptionByte(uint address, uint bitOffset, uint bitWidth, uint value)
        {
            if (address < Address || (ulong)address + (bitOffset + bitWidth + 7) / 8 > (ulong)Address + (ulong)Data.Length)
            {
                return false;
            }
            for (int i = 0; i < bitWidth; i++)
            {
                uint bit = bitOffset + (uint)i;
                uint idx = address - Address + bit / 8;
                byte mask = (byte)(1 << (int)(bit % 8));
                if (((value >> i) & 1) != 0)
                {
                    Data[idx] |= mask;
                }
                else
                {
                    Data[idx] &= (byte)~mask;
                }
            }
            return true;
        }
    }

    public static class OptionBytesMakerUser
    {
        /// <summary>
        /// Makes one maker per bank and lays each bank out in the grid: a title row, then rows of
        /// 16 bytes led by their address, each byte bound to the maker's StrData.
        /// </summary>
        public static void Init(ref List<OptionBytesMaker> list, ref Grid gd, ObservableCollection<BankStatus> bankStatus, Dictionary<string, Paramter> bindingData)
        {
            list = new List<OptionBytesMaker>();
            gd.Children.Clear();
            gd.RowDefinitions.Clear();
            gd.ColumnDefinitions.Clear();
            for (int c = 0; c <= 16; c++)
            {
                gd.ColumnDefinitions.Add(new ColumnDefinition() { Width = System.Windows.GridLength.Auto });
            }

            int row = 0;
            foreach (BankStatus bs in bankStatus)
            {
                OptionBytesMaker obm = new OptionBytesMaker(bs);
                list.Add(obm);

                TextBlock title = AddText(gd, obm.Name, row, 0);
                title.FontWeight = System.Windows.FontWeights.Bold;
                Grid.SetColumnSpan(title, 17);
                for (int i = 0; i < obm.Data.Length; i++)
                {
                    if (i % 16 == 0)
                    {
                        row++;
                        AddText(gd, (obm.Address + (uint)i).ToString("X8"), row, 0);
                    }
                    TextBlock tb = AddText(gd, null, row, i % 16 + 1);
                    tb.SetBinding(TextBlock.TextProperty, new Binding("StrData[" + i + "]") { Source = obm });
                }
                row++;
            }
            Show(list);
        }

        private static TextBlock AddText(Grid gd, string text, int row, int column)
        {
            while (gd.RowDefinitions.Count <= row)
            {
                gd.RowDefinitions.Add(new RowDefinition() { Height = System.Windows.GridLength.Auto });
            }
            TextBlock tb = new TextBlock() { Text = text, Margin = new System.Windows.Thickness(4, 2, 4, 2) };
            Grid.SetRow(tb, row);
            Grid.SetColumn(tb, column);
            gd.Children.Add(tb);
            return tb;
        }

        //各バンクのByte配列をHex文字列にしてGridへ反映する
        public static void Show(List<OptionBytesMaker> list)
        {
            foreach (OptionBytesMaker obm in list)
            {
                obm.StrData = Array.ConvertAll(obm.Data, b => b.ToString("X2"));
            }
        }
    }
}
