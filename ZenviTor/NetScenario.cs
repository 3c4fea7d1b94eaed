using System;
using System.Collections;
using System.Globalization;
using System.IO;

namespace ZenviTor
{
    /// <summary>
    /// One captured text block of a scenario: its name and the text captured from its source.
    /// </summary>
    public class NetScenarioText
    {
        public string pName;
        public string pText;

        public NetScenarioText(string name, string text)
        {
            pName = name;
            pText = text;
        }
    }

    /// <summary>
    /// Reads a .tcs scenario file and runs it at once, from NetTextract.Init to Term, capturing
    /// each text block as text. The file's lines are "Name=...", "Type=..." and, for each block,
    /// "Block=name|source", where the source is one of Rect|left|top|right|bottom, Wnd|hex handle,
    /// ScrollWnd|hex handle, Desktop, Largest, Top|class|caption, Deep|class|caption and
    /// Bitmap|file (relative to the scenario's folder); blank lines and lines starting with '#'
    /// are passed over.
    /// </summary>
    public class NetScenario
    {
        /// <summary>
        /// 0 when all went well, else the NetTextractSuccess code of the first failure.
        /// </summary>
        public int Status;
        public string pName = string.Empty;
        public string pType = string.Empty;
        private readonly ArrayList results = new ArrayList();

        public NetScenario(string fileName)
        {
            ArrayList blocks = new ArrayList();
            string[] lines;

            try
            {
                lines = File.ReadAllLines(fileName);
            }
            catch (Exception e)
            {
                Status = (int)(e is FileNotFoundException || e is DirectoryNotFoundException
                                   ? NetTextractSuccess.NetTextractSuccess_FileOpenError
                                   : NetTextractSuccess.NetTextractSuccess_FileReadError);
                return;
            }

            foreach (string raw in lines)
            {
                string line = raw.Trim();
                int equals = line.IndexOf('=');

                if (line.Length == 0 || line[0] == '#')
                {
                    continue;
                }
                string key = equals > 0 ? line.Substring(0, equals).Trim() : string.Empty;
                string value = equals > 0 ? line.Substring(equals + 1).Trim() : string.Empty;
                if (key == "Name")
                {
                    pName = value;
                }
                else if (key == "Type")
                {
                    pType = value;
                }
                else if (key == "Block" && value.IndexOf('|') > 0)
                {
                    blocks.Add(value.Split('|'));
                }
                else
                {
                    Status = (int)NetTextractSuccess.tsFormat;
                    return;
                }
            }

            Run(blocks, Path.GetDirectoryName(Path.GetFullPath(fileName)));
        }

        public int GetResultsCount()
        {
            return results.Count;
        }

        public NetScenarioText GetResult(int index)
        {
            return (NetScenarioText)results[index];
        }

        private void Run(ArrayList blocks, string folder)
        {
            Status = (int)NetTextract.Init();
            for (int i = 0; Status == 0 && i < blocks.Count; i++)
            {
                string[] block = (string[])blocks[i];
                NetTextract text = new NetTextract();
                string captured = string.Empty;

                Status = SetSource(text, block, folder) ? (int)text.CaptureText(ref captured)
                                                        : (int)NetTextractSuccess.tsFormat;
                if (Status == 0)
                {
                    results.Add(new NetScenarioText(block[0], captured));
                }
            }
            int term = (int)NetTextract.Term();
            if (Status == 0)
            {
                Status = term;
            }
        }

        /// <summary>
        /// Sets the block's source; false when the source can't be read.
        /// </summary>
        private static bool SetSource(NetTextract text, string[] block, string folder)
        {
            string kind = block[1];
            int args = block.Length - 2;
            int[] n = new int[4];

            if (kind == "Desktop" && args == 0)
            {
                text.SetSourceDesktopWnd();
            }
            else if (kind == "Largest" && args == 0)
            {
                text.SetSourceFindLargestWindow();
            }
            else if (kind == "Top" && args == 2)
            {
                text.SetSourceTopWnd(block[2], block[3]);
            }
            else if (kind == "Deep" && args == 2)
            {
                text.SetSourceDeepWnd(block[2], block[3]);
            }
            else if (kind == "Bitmap" && args == 1)
            {
                text.SetSourceBmpFile(Path.Combine(folder, block[2]));
            }
            else if ((kind == "Wnd" || kind == "ScrollWnd") && args == 1 &&
                     int.TryParse(block[2], NumberStyles.HexNumber, CultureInfo.InvariantCulture, out n[0]))
            {
                if (kind == "Wnd")
                {
                    text.SetSourceWnd((IntPtr)n[0]);
                }
                else
                {
                    text.SetSourceScrollWnd((IntPtr)n[0]);
                }
            }
            else if (kind == "Rect" && args == 4 && int.TryParse(block[2], out n[0]) && int.TryParse(block[3], out n[1]) &&
                     int.TryParse(block[4], out n[2]) && int.TryParse(block[5], out n[3]))
            {
                text.SetSourceRect(n[0], n[1], n[2], n[3]);
            }
            else
            {
                return false;
            }
            return true;
        }
    }
}
