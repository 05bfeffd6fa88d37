/*
 * Maps the XML configuration onto classes through XmlSerializer attributes, keeping addresses,
 * sizes, values and erased values as hex strings and converting them through Common only when a
 * Get property is read. Val and Equation describe choice values and display formulas, Head and
 * BankStatus describe the device and its banks, and Value and Display carry per-setting text and
 * display flags.
 */
using System;
using System.Collections.ObjectModel;

namespace OptionBytesGUI
{
    public class Parameters
    {
        [System.Xml.Serialization.XmlAttribute("address")]
        public string Address { get; set; }
        [System.Xml.Serialization.XmlAttribute("name")]
        public string Name { get; set; }
        [System.Xml.Serialization.XmlAttribute("size")]
        public string Size { get; set; }

        //Address（Hex文字列）⇒uint変換
        public uint GetUintAddress
        {
            get
            {
                return Common.CnvHexStr2Uint(this.Address);
            }
        }
        //Size（Hex文字列）⇒uint変換
        public uint GetUintSize
        {
            get
            {
                return Common.CnvHexStr2Uint(this.Size);
            }
        }

    }

    /// <summary>
    /// Text is the element content used as the caption; Value is the attribute converted by
    /// GetUintValue when an option byte is written.
    /// </summary>
    public class Val
    {
        [System.Xml.Serialization.XmlText]
        public string Text { get; set; }
        [System.Xml.Serialization.XmlAttribute("value")]
        public string Value { get; set; }

        //Value（Hex文字列）⇒uint変換
        public uint GetUintValue
        {
            get
            {
                return Common.CnvHexStr2Uint(this.Value);
            }
        }

    }

    public class Head
    {
        [System.Xml.Serialization.XmlElement]
        public string DeviceID { get; set; }
        [System.Xml.Serialization.XmlElement]
        public string Vendor { get; set; }

        [System.Xml.Serialization.XmlElement]
        public ObservableCollection<BankStatus> BankStatus { get; set; }
    }

    public class BankStatus
    {
        [System.Xml.Serialization.XmlElement]
        public Parameters Parameters { get; set; }

        [System.Xml.Serialization.XmlElement]
        public string ErasedValue { get; set; }
        //ErasedValue（Hex文字列）⇒Byte変換
        public Byte GetByteErasedValue
        {
            get
            {
                // A missing ErasedValue element yields 0x00 instead of being passed to the
                // converter.
                if (this.ErasedValue == null)
                {
                    return 0x00;
                }
                return Common.CnvHexStr2Byte(this.ErasedValue);
            }
        }
    }

    //XMLレイアウト用※Value
    public class Value
    {
        [System.Xml.Serialization.XmlText]
        public string Text { get; set; }

        /// <summary>
        /// XmlIgnore keeps Bind out of the file; SetBinding fills it at run time with this
        /// setting's dictionary key.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public string Bind { get; set; }
    }

    //XMLレイアウト用※Display
    public class Display
    {
        [System.Xml.Serialization.XmlText]
        public bool Flg { get; set; }
        /// <summary>
        /// Only presence matters: SetBinding treats any non-null reserve attribute as a reserved
        /// setting.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string reserve { get; set; }
    }

    //XMLレイアウト用※Equation
    public class Equation
    {
        [System.Xml.Serialization.XmlAttribute]
        public string multiplier { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string offset { get; set; }
    }
}
