/*
 * Reads the CPU-to-XML table from the embedded resource named by path. Read must run before the
 * lookups, because it fills both the ordered CPU name list and the name-to-file dictionary.
 */
using System.Collections.Generic;
using System.IO;
using System.Reflection;

namespace OptionBytesGUILauncher
{
    // CPU名とXMLファイル名の対応表 (埋め込みリソースのCSV: "CPU名,XMLファイル名" を1行に1つ)
    public class CsvCtrl
    {
        private readonly string path;
        private readonly Dictionary<string, string> xmlNames = new Dictionary<string, string>();

        public CsvCtrl(string path)
        {
            this.path = path;
        }

        // CSVに記載された順のCPU名
        public string[] GetCpuNameList { get; private set; } = new string[0];

        public void Read()
        {
            var names = new List<string>();
            using (var reader = new StreamReader(Assembly.GetExecutingAssembly().GetManifestResourceStream(path)))
            {
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    var columns = line.Split(',');
                    // Lines with fewer than two fields, blank ones included, are skipped; fields
                    // past the second are ignored.
                    if (columns.Length < 2) { continue; }
                    names.Add(columns[0]);
                    // A repeated CPU name appears twice in the list but maps to its last file.
                    xmlNames[columns[0]] = columns[1];
                }
            }
            GetCpuNameList = names.ToArray();
        }

        public string GetXmlName(string cpu)
        {
            // Throws KeyNotFoundException for a name not in the table.
            return xmlNames[cpu];
        }
    }
}
