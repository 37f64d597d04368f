// Stand-in for the COM class WScript.Shell: CreateShortcut gives a shortcut whose Save writes a plain-text file of its
// own format ("[Shortcut]" and Name=value lines), not a Windows .lnk.
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace WScript
{
    [ProgId("WScript.Shell")]
    public class WshShell
    {
        public WshShortcut CreateShortcut(string PathLink)
        {
            return new WshShortcut(PathLink);
        }
    }

    public class WshShortcut
    {
        private readonly string fullName;

        public string TargetPath = "";
        public string WorkingDirectory = "";
        public string Arguments = "";
        public int WindowStyle = 1;
        public string IconLocation = "";

        internal WshShortcut(string pathLink)
        {
            fullName = pathLink.Replace('\\', Path.DirectorySeparatorChar);
            // Mono knows no Start Menu folder (GetFolderPath gives ""), so a shortcut in no folder goes to the
            // desktop's menu folder.
            if (Path.GetDirectoryName(fullName) == Path.GetPathRoot(fullName))
            {
                string data = Environment.GetEnvironmentVariable("XDG_DATA_HOME");
                if (string.IsNullOrEmpty(data))
                    data = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".local", "share");
                fullName = Path.Combine(data, "applications", Path.GetFileName(fullName));
            }
        }

        public void Save()
        {
            Directory.CreateDirectory(Path.GetDirectoryName(fullName));
            File.WriteAllLines(fullName, new[]
            {
                "[Shortcut]",
                "TargetPath=" + TargetPath,
                "WorkingDirectory=" + WorkingDirectory,
                "Arguments=" + Arguments,
                "WindowStyle=" + WindowStyle,
                "IconLocation=" + IconLocation,
            });
        }
    }
}
