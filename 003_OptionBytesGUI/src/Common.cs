/*
 * Parses hex text with Convert in base 16; non-hex digits throw FormatException and too-large
 * values OverflowException.
 */
using System;

namespace OptionBytesGUI
{
    public static class Common
    {
        //Hex文字列⇒uint変換（"0x"付きも可、nullは0）
        public static uint CnvHexStr2Uint(string str)
        {
            return Convert.ToUInt32(str, 16);
        }

        //Hex文字列⇒Byte変換
        public static Byte CnvHexStr2Byte(string str)
        {
            return Convert.ToByte(str, 16);
        }
    }
}
