/*
 * Tests the settings model and byte editing outside WPF. Load deserializes a device XML with
 * overrides that map TypeList and TypeEnum to two NVParam subclasses built at run time, and
 * TypeValue to NVParam itself. Makers builds one OptionBytesMaker per bank. Write repeats the
 * window's conversion of a chosen value and its bank search, then refreshes the hex strings. The
 * facts check parsing, hex conversion and the bytes that writes leave across two banks.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Reflection.Emit;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using Xunit;

namespace OptionBytesGUI.Tests
{
    // Under Mono TypeList, TypeEnum and TypeValue cannot load: their CreateNVParam override names
    // WPF's Grid, and MainWindow, Paramter (Visibility) and EnumConverter need WPF too. So the file
    // is read with those three elements mapped to NVParam and to two NVParam types made here with
    // a field Items (made at run time, so xunit does not scan them), and MainWindow's steps on
    // the values are taken here.
    public class OptionBytesTests
    {
        /// <summary>
        /// One run-only dynamic module holds both generated types; static fields initialise in
        /// textual order, so it exists before ListType and EnumType need it.
        /// </summary>
        static readonly ModuleBuilder module = AppDomain.CurrentDomain.DefineDynamicAssembly(
            new AssemblyName("MonoSettings"), AssemblyBuilderAccess.Run).DefineDynamicModule("MonoSettings");
        static readonly Type ListType = ItemsType("MonoList"), EnumType = ItemsType("MonoEnum");

        static Type ItemsType(string name)
        {
            // Each type derives from NVParam and adds only a public Items field, which
            // XmlSerializer fills like any public field.
            TypeBuilder tb = module.DefineType(name, TypeAttributes.Public, typeof(NVParam));
            tb.DefineField("Items", typeof(ObservableCollection<ListItem>), FieldAttributes.Public);
            return tb.CreateType();
        }

        static IEnumerable<ListItem> Items(NVParam nv)
        {
            // Returns null for a plain NVParam, which has no Items field; Write uses that null to
            // treat the value as hex.
            return (IEnumerable<ListItem>)nv.GetType().GetField("Items")?.GetValue(nv);
        }

        // Read as MainWindow.LoadData reads.
        static AppSetting Load(string xml)
        {
            // These overrides replace the XmlArrayItem attributes on ChannelSettings.Settings, so
            // the element names pick the run-time types instead of the WPF ones.
            XmlAttributes settingTypes = new XmlAttributes();
            settingTypes.XmlArrayItems.Add(new XmlArrayItemAttribute("TypeList", ListType));
            settingTypes.XmlArrayItems.Add(new XmlArrayItemAttribute("TypeEnum", EnumType));
            settingTypes.XmlArrayItems.Add(new XmlArrayItemAttribute("TypeValue", typeof(NVParam)));
            XmlAttributeOverrides overrides = new XmlAttributeOverrides();
            overrides.Add(typeof(ChannelSettings), "Settings", settingTypes);
            XmlSerializer serializer = new XmlSerializer(typeof(AppSetting), overrides);
            XmlReaderSettings settings = new XmlReaderSettings();
            // Character checking is off, so characters outside XML's allowed range don't stop the
            // read.
            settings.CheckCharacters = false;
            using (StreamReader sr = new StreamReader(new MemoryStream(Encoding.UTF8.GetBytes(xml)), Encoding.UTF8))
            using (XmlReader xxr = XmlReader.Create(sr, settings))
            {
                return (AppSetting)serializer.Deserialize(xxr);
            }
        }

        static AppSetting LoadShipped(string name)
        {
            return Load(File.ReadAllText(Path.Combine(Path.GetDirectoryName(typeof(OptionBytesTests).Assembly.Location), name)));
        }

        static List<OptionBytesMaker> Makers(AppSetting ss)
        {
            return ss.Head.BankStatus.Select(bs => new OptionBytesMaker(bs)).ToList();
        }

        // As MainWindow.ChangeOptionByteParam: a list/radio value is the Tag of an item, a field
        // is hex; the first bank that takes the address gets it.
        static void Write(List<OptionBytesMaker> obmList, AppSetting ss, string name, string value)
        {
            ChannelSettings cs = ss.Channel.ChannelSettings.First(c => c.Settings.Any(s => s.Name == name));
            NVParam nv = cs.Settings.First(s => s.Name == name);
            IEnumerable<ListItem> items = Items(nv);
            // For example, "A5A" for the nWRP field parses to 0xA5A; a list or radio value is
            // looked up by Tag, and First throws if no item has it.
            uint setvar = (items == null) ? Common.CnvHexStr2Uint(value) : items.First(i => i.Tag == value).Val.GetUintValue;
            foreach (OptionBytesMaker obm in obmList)
            {
                // Banks are tried in order and the first one that takes the address wins.
                if (obm.ChangeOptionByte(cs.Parameters.GetUintAddress, nv.GetUintBitOffset(), nv.GetUintBitWidth(), setvar))
                {
                    break;
                }
            }
            OptionBytesMakerUser.Show(obmList);
        }

        [Fact]
        public void XmlFileReadAsLoadData()
        {
            AppSetting ss = LoadShipped("STM32F429ZI.xml");
            Assert.Equal(new uint[] { 0x1FFFC000, 0x1FFEC000 }, ss.Head.BankStatus.Select(b => b.Parameters.GetUintAddress));
            NVParam[] all = ss.Channel.ChannelSettings.SelectMany(c => c.Settings).ToArray();
            Assert.Equal(4, Items(all[0]).Count());
            Assert.Equal("3", all[0].Value.Text);
            Assert.True(all[0].Display.Flg);
            Assert.IsType(EnumType, all[1]);
            // Exactly one setting carries reference, the flag that the pcrop settings tie to.
            NVParam flag = all.Single(s => s.reference != null);
            Assert.Equal("SPRMOD: sector protection mode", flag.Name);
            Assert.Equal(new[] { "0", "1", "0", "1" }, all.Where(s => s.pcrop != null).Select(s => s.pcrop));

            // Value text keeps its leading zeros, because it is not parsed on load.
            Assert.Equal("0080", LoadShipped("STM32F767ZI.xml").Channel.ChannelSettings[2].Settings[0].Value.Text);

            // LoadData takes a file without channel settings as a failed read.
            Assert.Null(Load("<AppSetting><Head /><Channel /></AppSetting>").Channel.ChannelSettings);
            // Truncated XML makes Deserialize throw InvalidOperationException.
            Assert.Throws<InvalidOperationException>(() => Load("<AppSetting><Channel>"));
        }

        [Fact]
        public void ListRadioAndValueWrittenAcrossTwoBanks()
        {
            AppSetting ss = LoadShipped("STM32F429ZI.xml");
            List<OptionBytesMaker> obmList = Makers(ss);
            Write(obmList, ss, "BOR_LEV: brown-out reset level", "1");
            Write(obmList, ss, "WDG_SW: watchdog", "0");
            Write(obmList, ss, "nWRP: sectors 12-23 write protected where 0", "A5A");

            // Both banks start as 16 erased 0xFF bytes; only the written bytes differ.
            byte[] bank1 = Enumerable.Repeat((byte)0xFF, 16).ToArray(), bank2 = (byte[])bank1.Clone();
            // The two bank 1 writes together clear bits 3 and 5 of byte 0, so 0xFF becomes 0xD7.
            bank1[0] = 0xD7;
            // The 12 bits of 0xA5A fill byte 8 with 0x5A and the low nibble of byte 9 with 0xA;
            // byte 9's high nibble keeps its erased F, giving 0xFA.
            bank2[8] = 0x5A;
            bank2[9] = 0xFA;
            Assert.Equal(bank1, obmList[0].Data);
            Assert.Equal(bank2, obmList[1].Data);
            Assert.Equal("D7", obmList[0].StrData[0]);

            // An address outside a bank, or bits running past its end, are not taken.
            Assert.False(obmList[0].ChangeOptionByte(0x1FFEC000, 0, 8, 0));
            // Offset 4 plus width 8 needs (4+8+7)/8 = 2 bytes from 0x1FFFC00F, reaching
            // 0x1FFFC011, which is past the bank's end at 0x1FFFC010.
            Assert.False(obmList[0].ChangeOptionByte(0x1FFFC00F, 4, 8, 0));
            // A refused write leaves the last byte erased.
            Assert.Equal(0xFF, obmList[0].Data[15]);
        }

        [Fact]
        public void FieldsConvertFromHex()
        {
            AppSetting ss = LoadShipped("STM32F429ZI.xml");
            Parameters p = ss.Head.BankStatus[1].Parameters;
            Assert.Equal(0x1FFEC000u, p.GetUintAddress);
            Assert.Equal(16u, p.GetUintSize);
            Assert.Equal(0xFF, ss.Head.BankStatus[0].GetByteErasedValue);
            Assert.Equal(0, new BankStatus().GetByteErasedValue);
            NVParam flag = ss.Channel.ChannelSettings[2].Settings[0];
            Assert.Equal(15u, flag.GetUintBitOffset());
            Assert.Equal(12u, ss.Channel.ChannelSettings[2].Settings[1].GetUintBitWidth());
            Assert.Equal(0xAAu, Items(ss.Channel.ChannelSettings[1].Settings[0]).First().Val.GetUintValue);
            Assert.Equal(0x1Fu, Common.CnvHexStr2Uint("0x1F"));
            // G is not a hex digit, so the parse throws FormatException.
            Assert.Throws<FormatException>(() => Common.CnvHexStr2Uint("G1"));
            // "100" is 0x100 = 256, one past the byte range.
            Assert.Throws<OverflowException>(() => Common.CnvHexStr2Byte("100"));
        }
    }
}
