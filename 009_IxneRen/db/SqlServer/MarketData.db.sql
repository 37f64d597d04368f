-- MarketData: the vendor's SQL Server catalog of daily candles that frmDBDumpData fills from price folders, as SQL for SQLite,
-- the SqlClient stand-in.
CREATE TABLE StockData (StockSymbol VARCHAR(100) COLLATE NOCASE, StockName VARCHAR(100) COLLATE NOCASE, Segment VARCHAR(50) COLLATE NOCASE, SubSegment VARCHAR(50) COLLATE NOCASE, CandleDate DATETIME, O DOUBLE, H DOUBLE, L DOUBLE, C DOUBLE, V DOUBLE, OI DOUBLE);
