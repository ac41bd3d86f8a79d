using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace E_DONUSUM.Utils
{
    /// <summary>
    /// Plain INI files in UTF-8: [Section] lines and Key=Value lines. Names match without regard to case.
    /// </summary>
    public static class Ini
    {
        public static string Read(string section, string key, string defaultValue, string path)
        {
            if (!File.Exists(path))
                return defaultValue;

            string current = null;
            foreach (var line in File.ReadAllLines(path, Encoding.UTF8).Select(x => x.Trim()))
            {
                if (SectionName(line) is string name)
                    current = name;
                else if (SameName(current, section) && KeyName(line) is string k && SameName(k, key))
                    return line.Substring(line.IndexOf('=') + 1).Trim();
            }
            return defaultValue;
        }

        public static void Write(string section, string key, string value, string path)
        {
            var lines = File.Exists(path) ? File.ReadAllLines(path, Encoding.UTF8).ToList() : new List<string>();
            string entry = key + "=" + value;
            string current = null;
            int sectionEnd = -1;

            for (int i = 0; i < lines.Count; i++)
            {
                string line = lines[i].Trim();
                if (SectionName(line) is string name)
                {
                    if (sectionEnd >= 0)
                        break;
                    current = name;
                    if (SameName(current, section))
                        sectionEnd = i + 1;
                }
                else if (SameName(current, section))
                {
                    if (KeyName(line) is string k && SameName(k, key))
                    {
                        lines[i] = k + "=" + value;
                        File.WriteAllLines(path, lines, new UTF8Encoding(false));
                        return;
                    }
                    if (line.Length > 0)
                        sectionEnd = i + 1;
                }
            }

            if (sectionEnd < 0)
            {
                lines.Add("[" + section + "]");
                lines.Add(entry);
            }
            else
            {
                lines.Insert(sectionEnd, entry);
            }
            File.WriteAllLines(path, lines, new UTF8Encoding(false));
        }

        private static string SectionName(string line)
        {
            return line.StartsWith("[") && line.EndsWith("]") ? line.Substring(1, line.Length - 2).Trim() : null;
        }

        private static string KeyName(string line)
        {
            int index = line.IndexOf('=');
            return index > 0 ? line.Substring(0, index).Trim() : null;
        }

        private static bool SameName(string a, string b)
        {
            return a != null && string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
        }
    }
}
