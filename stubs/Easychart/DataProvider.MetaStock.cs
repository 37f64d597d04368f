// Stand-in for Easychart.Finance.DataProvider's MetaStock data manager: it reads the price folders of the METALIBLib stand-in through its MLReader.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Runtime.InteropServices;
using METALIBLib;

namespace Easychart.Finance.DataProvider
{
    /// <summary>A security's periodicity: the letter codes of the price folders (D, W, M, Q, Y, I), 1 for minute bars of the program's own tick data, 0 when unknown.</summary>
    public enum MetaStockTimeFrame
    {
        UnKnown = 0,
        Minutes = 1,
        Daily = 68,
        IntraDay = 73,
        Monthly = 77,
        Quarterly = 81,
        Weekly = 87,
        Yearly = 89,
        Day = Daily,
        DDay = Daily,
        Day1 = Daily,
        Week = Weekly,
        Month = Monthly,
        Quarter = Quarterly,
        Year = Yearly,
        Annual = Yearly
    }

    /// <summary>Hands out the bars of the securities in one price folder, limited to FromDate..ToDate.</summary>
    public class MSDataManager : DataManagerBase
    {
        private readonly string path;
        public DateTime FromDate = DateTime.MinValue;
        public DateTime ToDate = DateTime.MaxValue;

        public MSDataManager(string Path)
        {
            path = Path;
        }

        public bool IsMetastockDirectory
        {
            get { return new MLReader().iMaRecordsAvailableIn(path); }
        }

        /// <summary>One row a security: Symbol, Name, time_frame (the periodicity code), ida_time (minutes a bar), FirstDate, LastDate.</summary>
        public DataTable GetTable()
        {
            DataTable dt = new DataTable();
            dt.Columns.Add("Symbol");
            dt.Columns.Add("Name");
            dt.Columns.Add("time_frame", typeof(byte));
            dt.Columns.Add("ida_time", typeof(int));
            dt.Columns.Add("FirstDate", typeof(DateTime));
            dt.Columns.Add("LastDate", typeof(DateTime));
            MLReader reader = OpenReader();
            if (reader == null) return dt;
            while (reader.iMaRecordsLeft > 0)
            {
                reader.ReadMaster();
                dt.Rows.Add(reader.sMaSecSymbol, reader.sMaSecName, (byte)reader.MaPeriodicity, reader.iMaInterval,
                    reader.iMaFirstDate == 0 ? (object)DBNull.Value : ToDateTime(reader.iMaFirstDate, 0),
                    reader.iMaLastDate == 0 ? (object)DBNull.Value : ToDateTime(reader.iMaLastDate, 0));
            }
            reader.CloseDirectory();
            return dt;
        }

        /// <summary>One row a security: Symbol and Name.</summary>
        public DataTable GetStockList()
        {
            DataTable dt = new DataTable();
            dt.Columns.Add("Symbol");
            dt.Columns.Add("Name");
            MLReader reader = OpenReader();
            if (reader == null) return dt;
            while (reader.iMaRecordsLeft > 0)
            {
                reader.ReadMaster();
                dt.Rows.Add(reader.sMaSecSymbol, reader.sMaSecName);
            }
            reader.CloseDirectory();
            return dt;
        }

        /// <summary>The full name of the file that holds the security's bars, or null when the folder has no such security; securities are found by symbol alone.</summary>
        public string LookupDataFile(string Code, object TimeFrame)
        {
            MLReader reader = OpenReader();
            if (reader == null || !reader.bSymbolExists(Code)) return null;
            reader.OpenSecurityBySymbol(Code);
            string file = reader.sMaSecFileName;
            reader.CloseDirectory();
            return file;
        }

        /// <summary>The last Count bars from FromDate to ToDate (OPEN, HIGH, LOW, CLOSE, VOLUME, DATE and OI), or null when the folder has no such security.</summary>
        public override IDataProvider GetData(string Code, int Count)
        {
            MLReader reader = OpenReader();
            if (reader == null || !reader.bSymbolExists(Code)) return null;
            reader.OpenSecurityBySymbol(Code);
            List<double>[] columns = new List<double>[7];
            for (int i = 0; i < columns.Length; i++) columns[i] = new List<double>();
            while (reader.iSeRecordsLeft > 0)
            {
                reader.ReadDay();
                DateTime date = ToDateTime(reader.iSeDate, reader.iSeTime);
                if (date < FromDate || date > ToDate) continue;
                columns[0].Add(reader.dSeOpen);
                columns[1].Add(reader.dSeHigh);
                columns[2].Add(reader.dSeLow);
                columns[3].Add(reader.dSeClose);
                columns[4].Add(reader.dSeVolume);
                columns[5].Add(date.ToOADate());
                columns[6].Add(reader.dSeOpenInterest);
            }
            reader.CloseDirectory();
            int skip = Math.Max(0, columns[5].Count - Count);
            double[][] datas = new double[columns.Length][];
            for (int i = 0; i < columns.Length; i++)
                datas[i] = columns[i].GetRange(skip, columns[i].Count - skip).ToArray();
            CommonDataProvider dp = new CommonDataProvider(this);
            dp.LoadBinary(datas);
            dp.LoadBinary("OI", datas[6]);
            return dp;
        }

        /// <summary>A reader on the folder, or null when the folder holds no securities.</summary>
        private MLReader OpenReader()
        {
            MLReader reader = new MLReader();
            try
            {
                reader.OpenDirectory(path);
            }
            catch (COMException)
            {
                return null;
            }
            return reader;
        }

        /// <summary>yyyyMMdd and HHmmss as the folders keep them.</summary>
        private static DateTime ToDateTime(int Date, int Time)
        {
            return DateTime.ParseExact(Date.ToString("00000000", CultureInfo.InvariantCulture), "yyyyMMdd", CultureInfo.InvariantCulture)
                .AddHours(Time / 10000).AddMinutes(Time / 100 % 100).AddSeconds(Time % 100);
        }
    }
}
