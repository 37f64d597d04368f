// Stand-in for the METALIBLib COM library (MetaStock price files), in its own folder format: a folder holds the index METALIB.IDX (one line a security: file number, symbol, name, periodicity, interval, first date, last date) and one file F<n>.DAT a security (one line a record: yyyyMMdd, HHmmss, open, high, low, close, volume, open interest), all TAB-separated text.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;

namespace METALIBLib
{
    public enum PERIODICITY
    {
        PERIOD_DAILY = 68,
        Intraday = 73
    }

    public enum INTERVAL
    {
        INTERVAL_UNDEFINED = 0
    }

    // Failures are raised as COMException with HRESULT 0x800A0000 | n, which Visual Basic reads as Err.Number n.
    internal static class Errors
    {
        public const int NoSecurityOpen = 1600;
        public const int SecurityNotFound = 1603;
        public const int DateNotFound = 1604;
        public const int SecurityExists = 1607;
        public const int DirectoryMissing = 1609;
        public const int DateOutOfRange = 1659;
        public const int NoSecurities = 1617;

        public static COMException Raise(int nNumber, string sMessage)
        {
            return new COMException(sMessage, unchecked((int)0x800A0000) | nNumber);
        }
    }

    internal class SecurityEntry
    {
        public int FileNumber;
        public string Symbol;
        public string Name;
        public PERIODICITY Periodicity;
        public int Interval;
        public int FirstDate;
        public int LastDate;
    }

    internal class Bar
    {
        public int Date;
        public int Time;
        public float Open, High, Low, Close, Volume, OpenInterest;
    }

    internal class Folder
    {
        public const string IndexName = "METALIB.IDX";
        public string Path;
        public List<SecurityEntry> Securities = new List<SecurityEntry>();

        public static string Normalize(string sPath)
        {
            if (System.IO.Path.DirectorySeparatorChar == '/') sPath = sPath.Replace('\\', '/');
            sPath = System.IO.Path.GetFullPath(sPath);
            return sPath.Length > 1 ? sPath.TrimEnd(System.IO.Path.DirectorySeparatorChar) : sPath;
        }

        public static Folder Load(string sDir)
        {
            var folder = new Folder { Path = sDir };
            string sIndex = System.IO.Path.Combine(sDir, IndexName);
            if (File.Exists(sIndex))
            {
                foreach (string sLine in ReadWholeLines(sIndex))
                {
                    if (sLine == "") continue;
                    string[] tok = sLine.Split('\t');
                    folder.Securities.Add(new SecurityEntry
                    {
                        FileNumber = int.Parse(tok[0], CultureInfo.InvariantCulture),
                        Symbol = tok[1],
                        Name = tok[2],
                        Periodicity = (PERIODICITY)tok[3][0],
                        Interval = int.Parse(tok[4], CultureInfo.InvariantCulture),
                        FirstDate = int.Parse(tok[5], CultureInfo.InvariantCulture),
                        LastDate = int.Parse(tok[6], CultureInfo.InvariantCulture)
                    });
                }
            }
            return folder;
        }

        public void Save()
        {
            WriteWholeLines(System.IO.Path.Combine(Path, IndexName), Securities.Select(e => string.Join("\t",
                e.FileNumber.ToString(CultureInfo.InvariantCulture), e.Symbol, e.Name, ((char)e.Periodicity).ToString(),
                e.Interval.ToString(CultureInfo.InvariantCulture), e.FirstDate.ToString(CultureInfo.InvariantCulture),
                e.LastDate.ToString(CultureInfo.InvariantCulture))));
        }

        public string FileOf(SecurityEntry e)
        {
            return System.IO.Path.Combine(Path, "F" + e.FileNumber.ToString(CultureInfo.InvariantCulture) + ".DAT");
        }

        public SecurityEntry Find(string sSymbol)
        {
            return Securities.FirstOrDefault(e => string.Equals(e.Symbol, sSymbol, StringComparison.OrdinalIgnoreCase));
        }

        public SecurityEntry FindByFile(string sFullPath)
        {
            return Securities.FirstOrDefault(e => FileOf(e) == sFullPath);
        }

        // Find and FindByFile for a security that must be there: else the SecurityNotFound error.
        public SecurityEntry Get(string sSymbol)
        {
            SecurityEntry e = Find(sSymbol);
            if (e == null)
                throw Errors.Raise(Errors.SecurityNotFound, "No such security: " + sSymbol);
            return e;
        }

        public SecurityEntry GetByFile(string sFullPath, string sAsGiven)
        {
            SecurityEntry e = FindByFile(sFullPath);
            if (e == null)
                throw Errors.Raise(Errors.SecurityNotFound, "No such security file: " + sAsGiven);
            return e;
        }

        // The lines of a file that may still be being written, here or by another program: the reader holds no writer off
        // (under Mono a refused writer has already emptied the file), and a last line cut short is left out, as the writer's
        // next change reads it whole.
        public static string[] ReadWholeLines(string sFile)
        {
            string sText;
            using (var reader = new StreamReader(new FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite | FileShare.Delete)))
                sText = reader.ReadToEnd();
            return sText.Substring(0, sText.LastIndexOf('\n') + 1).Split('\r', '\n');
        }

        public static List<Bar> ReadBars(string sFile)
        {
            var bars = new List<Bar>();
            if (!File.Exists(sFile)) return bars;
            foreach (string sLine in ReadWholeLines(sFile))
            {
                if (sLine == "") continue;
                string[] tok = sLine.Split('\t');
                bars.Add(new Bar
                {
                    Date = int.Parse(tok[0], CultureInfo.InvariantCulture),
                    Time = int.Parse(tok[1], CultureInfo.InvariantCulture),
                    Open = float.Parse(tok[2], CultureInfo.InvariantCulture),
                    High = float.Parse(tok[3], CultureInfo.InvariantCulture),
                    Low = float.Parse(tok[4], CultureInfo.InvariantCulture),
                    Close = float.Parse(tok[5], CultureInfo.InvariantCulture),
                    Volume = float.Parse(tok[6], CultureInfo.InvariantCulture),
                    OpenInterest = float.Parse(tok[7], CultureInfo.InvariantCulture)
                });
            }
            return bars;
        }

        public static string FormatBar(Bar b)
        {
            return string.Join("\t", b.Date.ToString(CultureInfo.InvariantCulture), b.Time.ToString(CultureInfo.InvariantCulture),
                b.Open.ToString("R", CultureInfo.InvariantCulture), b.High.ToString("R", CultureInfo.InvariantCulture),
                b.Low.ToString("R", CultureInfo.InvariantCulture), b.Close.ToString("R", CultureInfo.InvariantCulture),
                b.Volume.ToString("R", CultureInfo.InvariantCulture), b.OpenInterest.ToString("R", CultureInfo.InvariantCulture));
        }

        public static void WriteBars(string sFile, List<Bar> bars)
        {
            WriteWholeLines(sFile, bars.Select(FormatBar));
        }

        // The lines in one write, not in pieces, so that a reader started by the change event finds the file whole.
        public static void WriteWholeLines(string sFile, IEnumerable<string> lines)
        {
            File.WriteAllBytes(sFile, System.Text.Encoding.UTF8.GetBytes(string.Concat(lines.Select(sLine => sLine + Environment.NewLine))));
        }
    }

    // The library's own registration; this stand-in has none to make.
    public class MLRegistration
    {
        public void SetRegistrationInfo(string sName, string sKey)
        {
        }
    }

    // Reads a folder's index (master records) and a security's records.
    public class MLReader
    {
        private Folder mFolder;
        private int mMasterPos;
        private List<Bar> mBars;
        private int mPos;

        public string sMaSecName { get; private set; } = "";
        public string sMaSecSymbol { get; private set; } = "";
        public string sMaSecFileName { get; private set; } = "";
        public PERIODICITY MaPeriodicity { get; private set; } = PERIODICITY.PERIOD_DAILY;
        public int iMaInterval { get; private set; }
        public int iMaFirstDate { get; private set; }
        public int iMaLastDate { get; private set; }

        public int iSeDate { get; private set; }
        public int iSeTime { get; private set; }
        public float dSeOpen { get; private set; }
        public float dSeHigh { get; private set; }
        public float dSeLow { get; private set; }
        public float dSeClose { get; private set; }
        public float dSeVolume { get; private set; }
        public float dSeOpenInterest { get; private set; }

        public int iMaRecordsLeft
        {
            get { return mFolder == null ? 0 : mFolder.Securities.Count - mMasterPos; }
        }

        public int iSeRecordsLeft
        {
            get { return mBars == null ? 0 : mBars.Count - mPos; }
        }

        public void OpenDirectory(string sDir)
        {
            CloseDirectory();
            string sPath = Folder.Normalize(sDir);
            Folder folder = Folder.Load(sPath);
            if (folder.Securities.Count == 0)
                throw Errors.Raise(Errors.NoSecurities, "Directory contains no securities: " + sDir);
            mFolder = folder;
        }

        public void CloseDirectory()
        {
            CloseSecurity();
            mFolder = null;
            mMasterPos = 0;
        }

        public bool iMaRecordsAvailableIn(string sDir)
        {
            return Folder.Load(Folder.Normalize(sDir)).Securities.Count > 0;
        }

        public void ReadMaster()
        {
            if (iMaRecordsLeft <= 0)
                throw Errors.Raise(Errors.NoSecurities, "No more securities in the directory");
            SetMaster(mFolder.Securities[mMasterPos]);
            mMasterPos++;
        }

        public bool bSymbolExists(string sSymbol)
        {
            return mFolder != null && mFolder.Find(sSymbol) != null;
        }

        public void OpenSecurityBySymbol(string sSymbol)
        {
            if (mFolder == null)
                throw Errors.Raise(Errors.NoSecurities, "No directory open");
            SecurityEntry e = mFolder.Get(sSymbol);
            OpenSecurity(e);
        }

        public void OpenSecurityByFilename(string sFilename)
        {
            string sFile = Folder.Normalize(sFilename);
            string sDir = Path.GetDirectoryName(sFile);
            if (mFolder == null || mFolder.Path != sDir)
            {
                CloseDirectory();
                mFolder = Folder.Load(sDir);
            }
            SecurityEntry e = mFolder.GetByFile(sFile, sFilename);
            OpenSecurity(e);
        }

        public void CloseSecurity()
        {
            mBars = null;
            mPos = 0;
        }

        public void ReadDay()
        {
            if (iSeRecordsLeft <= 0)
                throw Errors.Raise(Errors.DateOutOfRange, "No more records");
            SetRecord(mBars[mPos]);
            mPos++;
        }

        // Positions on the first record of the date (the next ReadDay reads it) and fills the record fields with it.
        public void SeekToDate(string sDate)
        {
            if (mBars == null)
                throw Errors.Raise(Errors.NoSecurityOpen, "No security open");
            int nDate = int.Parse(sDate.Trim(), CultureInfo.InvariantCulture);
            int nIdx = mBars.FindIndex(b => b.Date == nDate);
            if (nIdx < 0)
            {
                if (mBars.Count == 0 || nDate < mBars.Min(b => b.Date) || nDate > mBars.Max(b => b.Date))
                    throw Errors.Raise(Errors.DateOutOfRange, "Date out of range: " + sDate);
                throw Errors.Raise(Errors.DateNotFound, "Date not found: " + sDate);
            }
            mPos = nIdx;
            SetRecord(mBars[nIdx]);
        }

        public void SeekToBegin()
        {
            mPos = 0;
        }

        public void SeekToEnd()
        {
            mPos = mBars == null ? 0 : mBars.Count;
        }

        public void Seek(int nRecords)
        {
            int nCount = mBars == null ? 0 : mBars.Count;
            mPos = Math.Max(0, Math.Min(nCount, mPos + nRecords));
        }

        private void OpenSecurity(SecurityEntry e)
        {
            SetMaster(e);
            mBars = Folder.ReadBars(mFolder.FileOf(e));
            mPos = 0;
        }

        private void SetMaster(SecurityEntry e)
        {
            sMaSecName = e.Name;
            sMaSecSymbol = e.Symbol;
            sMaSecFileName = mFolder.FileOf(e);
            MaPeriodicity = e.Periodicity;
            iMaInterval = e.Interval;
            iMaFirstDate = e.FirstDate;
            iMaLastDate = e.LastDate;
        }

        private void SetRecord(Bar b)
        {
            iSeDate = b.Date;
            iSeTime = b.Time;
            dSeOpen = b.Open;
            dSeHigh = b.High;
            dSeLow = b.Low;
            dSeClose = b.Close;
            dSeVolume = b.Volume;
            dSeOpenInterest = b.OpenInterest;
        }
    }

    // Creates folders and securities and writes records; every change goes straight to the files.
    public class MLWriter
    {
        private Folder mFolder;
        private SecurityEntry mSecurity;
        private List<Bar> mBars;

        public void OpenDirectory(string sDir)
        {
            CloseDirectory();
            string sPath = Folder.Normalize(sDir);
            if (!Directory.Exists(sPath))
                throw Errors.Raise(Errors.DirectoryMissing, "Directory does not exist: " + sDir);
            mFolder = Folder.Load(sPath);
        }

        public void CloseDirectory()
        {
            CloseSecurity();
            mFolder = null;
        }

        // Creates the folder (with its parents) and opens it; with bReset an existing folder loses its securities (its subfolders stay).
        public void CreateDirectoryEx(string sDir, bool bReset)
        {
            CloseDirectory();
            string sPath = Folder.Normalize(sDir);
            Directory.CreateDirectory(sPath);
            Folder folder = Folder.Load(sPath);
            if (bReset)
            {
                foreach (SecurityEntry e in folder.Securities)
                    File.Delete(folder.FileOf(e));
                File.Delete(Path.Combine(sPath, Folder.IndexName));
                folder.Securities.Clear();
            }
            mFolder = folder;
        }

        public void AppendSecurity(string sSymbol, string sName, PERIODICITY Periodicity)
        {
            RequireFolder();
            if (mFolder.Find(sSymbol) != null)
                throw Errors.Raise(Errors.SecurityExists, "Security already exists: " + sSymbol);
            CloseSecurity();
            var e = new SecurityEntry
            {
                FileNumber = mFolder.Securities.Count == 0 ? 1 : mFolder.Securities.Max(s => s.FileNumber) + 1,
                Symbol = sSymbol,
                Name = sName,
                Periodicity = Periodicity
            };
            File.WriteAllText(mFolder.FileOf(e), "");
            mFolder.Securities.Add(e);
            mFolder.Save();
            mSecurity = e;
            mBars = new List<Bar>();
        }

        public void OpenSecurityBySymbol(string sSymbol)
        {
            RequireFolder();
            SecurityEntry e = mFolder.Get(sSymbol);
            OpenSecurity(e);
        }

        public void OpenSecurityByFilename(string sFilename)
        {
            string sFile = Folder.Normalize(sFilename);
            string sDir = Path.GetDirectoryName(sFile);
            if (mFolder == null || mFolder.Path != sDir) OpenDirectory(sDir);
            SecurityEntry e = mFolder.GetByFile(sFile, sFilename);
            OpenSecurity(e);
        }

        // Leaving a security writes its first and last dates into the index.
        public void CloseSecurity()
        {
            if (mSecurity != null && mBars.Count > 0 &&
                (mSecurity.FirstDate != mBars.Min(b => b.Date) || mSecurity.LastDate != mBars.Max(b => b.Date)))
                WriteFirstLastDate(0, 0);
            mSecurity = null;
            mBars = null;
        }

        public bool bSymbolExists(string sSymbol)
        {
            return mFolder != null && mFolder.Find(sSymbol) != null;
        }

        public void DeleteSecurity(string sSymbol)
        {
            RequireFolder();
            SecurityEntry e = mFolder.Get(sSymbol);
            Delete(e);
        }

        public void DeleteSecurityEx(string sSymbol, PERIODICITY Periodicity, INTERVAL Interval)
        {
            RequireFolder();
            SecurityEntry e = mFolder.Securities.FirstOrDefault(s =>
                string.Equals(s.Symbol, sSymbol, StringComparison.OrdinalIgnoreCase) && s.Periodicity == Periodicity &&
                (Interval == INTERVAL.INTERVAL_UNDEFINED || s.Interval == (int)Interval));
            if (e == null)
                throw Errors.Raise(Errors.SecurityNotFound, "No such security: " + sSymbol);
            Delete(e);
        }

        // A new symbol of "-1" keeps the old one.
        public void ChangeSecurityRecord(string sSymbol, string sNewName, string sNewSymbol)
        {
            RequireFolder();
            SecurityEntry e = mFolder.Get(sSymbol);
            if (sNewSymbol != "-1")
            {
                SecurityEntry other = mFolder.Find(sNewSymbol);
                if (other != null && other != e)
                    throw Errors.Raise(Errors.SecurityExists, "Security already exists: " + sNewSymbol);
                e.Symbol = sNewSymbol;
            }
            e.Name = sNewName;
            mFolder.Save();
        }

        public bool bDateExists(int lDate)
        {
            RequireSecurity();
            return mBars.Any(b => b.Date == lDate);
        }

        public bool SeekToDateWR(int lDate)
        {
            return bDateExists(lDate);
        }

        // Changes the record of the date (and of the time, unless it is -1); lRecord is -1 at every caller.
        public void ChangePriceFields(int lDate, int lTime, int lRecord, float dOpen, float dHigh, float dLow, float dClose, float dVolume, float dOpenInterest)
        {
            RequireSecurity();
            Bar b = mBars.FirstOrDefault(r => r.Date == lDate && (lTime < 0 || r.Time == lTime));
            if (b == null)
                throw Errors.Raise(Errors.DateNotFound, "Date not found: " + lDate);
            b.Open = dOpen;
            b.High = dHigh;
            b.Low = dLow;
            b.Close = dClose;
            b.Volume = dVolume;
            b.OpenInterest = dOpenInterest;
            Folder.WriteBars(mFolder.FileOf(mSecurity), mBars);
        }

        // Appends a record at the end of the security (Sort puts it in order); a time of -1 means none.
        public void AppendDataRec(int lDate, int lTime, float dOpen, float dHigh, float dLow, float dClose, float dVolume, float dOpenInterest)
        {
            RequireSecurity();
            var b = new Bar
            {
                Date = lDate,
                Time = lTime < 0 ? 0 : lTime,
                Open = dOpen,
                High = dHigh,
                Low = dLow,
                Close = dClose,
                Volume = dVolume,
                OpenInterest = dOpenInterest
            };
            mBars.Add(b);
            File.AppendAllText(mFolder.FileOf(mSecurity), Folder.FormatBar(b) + Environment.NewLine);
        }

        public void Sort()
        {
            RequireSecurity();
            List<Bar> sorted = mBars.OrderBy(b => b.Date).ThenBy(b => b.Time).ToList();
            // Records appended in order are in the file already.
            if (sorted.SequenceEqual(mBars)) return;
            mBars = sorted;
            Folder.WriteBars(mFolder.FileOf(mSecurity), mBars);
        }

        public void SortEx()
        {
            Sort();
        }

        // Zero dates are taken from the records.
        public void WriteFirstLastDate(int lFirstDate, int lLastDate)
        {
            RequireSecurity();
            mSecurity.FirstDate = lFirstDate != 0 ? lFirstDate : (mBars.Count == 0 ? 0 : mBars.Min(b => b.Date));
            mSecurity.LastDate = lLastDate != 0 ? lLastDate : (mBars.Count == 0 ? 0 : mBars.Max(b => b.Date));
            mFolder.Save();
        }

        // A split of dRatio1 new for dRatio2 old on the records from lDate1 to lDate2: prices times dRatio2/dRatio1, volume and open interest (when asked) the other way.
        public void SplitEx(float dRatio1, float dRatio2, int lDate1, int lDate2, bool bAdjustVolume, bool bAdjustOpenInterest)
        {
            RequireSecurity();
            float dFactor = dRatio2 / dRatio1;
            foreach (Bar b in mBars.Where(r => r.Date >= lDate1 && r.Date <= lDate2))
            {
                b.Open *= dFactor;
                b.High *= dFactor;
                b.Low *= dFactor;
                b.Close *= dFactor;
                if (bAdjustVolume) b.Volume /= dFactor;
                if (bAdjustOpenInterest) b.OpenInterest /= dFactor;
            }
            Folder.WriteBars(mFolder.FileOf(mSecurity), mBars);
        }

        private void OpenSecurity(SecurityEntry e)
        {
            CloseSecurity();
            mSecurity = e;
            mBars = Folder.ReadBars(mFolder.FileOf(e));
        }

        private void Delete(SecurityEntry e)
        {
            if (e == mSecurity)
            {
                mSecurity = null;
                mBars = null;
            }
            File.Delete(mFolder.FileOf(e));
            mFolder.Securities.Remove(e);
            mFolder.Save();
        }

        private void RequireFolder()
        {
            if (mFolder == null)
                throw Errors.Raise(Errors.DirectoryMissing, "No directory open");
        }

        private void RequireSecurity()
        {
            if (mSecurity == null)
                throw Errors.Raise(Errors.NoSecurityOpen, "No security open");
        }
    }

    // Finds a security by symbol in a folder and, with bScanSubDirectories, in the folders under it; there is no search dialog.
    public class MLSecurityFinder
    {
        public bool bDisplaySearchDialog { get; set; }
        public bool bScanSubDirectories { get; set; }
        public string SecFileName { get; private set; } = "";
        public string SecSymbol { get; private set; } = "";

        public void FindSecurity(string sSymbol, string sDir)
        {
            SecFileName = "";
            SecSymbol = "";
            string sRoot = Folder.Normalize(sDir);
            var dirs = new List<string> { sRoot };
            if (bScanSubDirectories && Directory.Exists(sRoot))
                dirs.AddRange(Directory.GetDirectories(sRoot, "*", SearchOption.AllDirectories).OrderBy(d => d, StringComparer.Ordinal));
            foreach (string sPath in dirs)
            {
                Folder folder = Folder.Load(sPath);
                SecurityEntry e = folder.Find(sSymbol);
                if (e != null)
                {
                    SecFileName = folder.FileOf(e);
                    SecSymbol = e.Symbol;
                    return;
                }
            }
            throw Errors.Raise(Errors.SecurityNotFound, "Security not found: " + sSymbol);
        }

        public void DestroySearchDialog()
        {
        }
    }

    public class MLSecurityFinderClass : MLSecurityFinder
    {
    }
}
