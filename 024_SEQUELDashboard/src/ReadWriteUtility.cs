using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// Reads and writes a dashboard definition as a .galrinor file: an INI file with one
    /// [section] per dashboard part and its Key=Value lines. ViewPoint reads and writes the same
    /// files with the profile-string functions, and stores them on the host or in the
    /// repository as they are.
    /// </summary>
    internal static class ReadWriteUtility
    {
        /// <summary>
        /// Returns the sections of the file. As with the profile-string functions, names and keys
        /// match whatever their case, blanks around keys and values are dropped, lines starting
        /// with ';' are comments, and the first of two equal sections or keys counts. Returns null
        /// when the file cannot be read or holds no [Dashboard] section.
        /// </summary>
        internal static Dictionary<string, Dictionary<string, string>> ReadDashboard(string FileName)
        {
            string[] lines;
            try
            {
                lines = File.ReadAllLines(FileName, Encoding.Default);
            }
            catch (Exception)
            {
                return null;
            }

            Dictionary<string, Dictionary<string, string>> dict = new Dictionary<string, Dictionary<string, string>>(StringComparer.OrdinalIgnoreCase);
            Dictionary<string, string> section = null;
            foreach (string rawLine in lines)
            {
                string line = rawLine.Trim();
                if (line.Length == 0 || line.StartsWith(";"))
                {
                    continue;
                }
                if (line.StartsWith("[") && line.EndsWith("]"))
                {
                    string name = line.Substring(1, line.Length - 2).Trim();
                    if (!dict.TryGetValue(name, out section))
                    {
                        section = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                        dict.Add(name, section);
                    }
                    continue;
                }
                int equals = line.IndexOf('=');
                if (section == null || equals <= 0)
                {
                    continue;
                }
                string key = line.Substring(0, equals).Trim();
                if (!section.ContainsKey(key))
                {
                    section.Add(key, line.Substring(equals + 1).Trim());
                }
            }

            if (!dict.ContainsKey("Dashboard"))
            {
                return null;
            }
            return dict;
        }

        /// <summary>
        /// Writes the definition to FileName, replacing the file. Returns false, after telling
        /// the user why, when the file cannot be written.
        /// </summary>
        internal static bool SaveDashboard(Dictionary<string, Dictionary<string, string>> dict, string FileName)
        {
            StringBuilder text = new StringBuilder();
            foreach (KeyValuePair<string, Dictionary<string, string>> section in dict)
            {
                text.Append("[").Append(section.Key).Append("]\r\n");
                foreach (KeyValuePair<string, string> pair in section.Value)
                {
                    text.Append(pair.Key).Append("=").Append(pair.Value).Append("\r\n");
                }
                text.Append("\r\n");
            }

            try
            {
                // Written without a byte order mark, which the profile-string readers would take
                // as part of the first section name.
                File.WriteAllBytes(FileName, Encoding.Default.GetBytes(text.ToString()));
                return true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "SEQUEL Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }
        }
    }
}
