-- reco.mdb: IxneRen's recommendations, as SQL for SQLite, the Jet stand-in, with the view and time frame codes the code names.
CREATE TABLE Reco (SerID INT, StockCode VARCHAR(100) COLLATE NOCASE, StockName VARCHAR(100) COLLATE NOCASE, SecurityFilePath VARCHAR(255) COLLATE NOCASE, RecoDate DATETIME, RecoClose DOUBLE, RecoPrice DOUBLE, RecoStopLoss DOUBLE, RecoTarget DOUBLE, RecoView VARCHAR(2) COLLATE NOCASE, TimeFrame VARCHAR(2) COLLATE NOCASE, StopLossTimeFrame VARCHAR(1) COLLATE NOCASE, LotSize DOUBLE, CMP DOUBLE, CMPDate DATETIME, Comment MEMO COLLATE NOCASE, LastModified DATETIME, DeletedYN INT);
CREATE TABLE RecoView (Code VARCHAR(2) COLLATE NOCASE, Description VARCHAR(50) COLLATE NOCASE);
CREATE TABLE TimeFrame (Code VARCHAR(2) COLLATE NOCASE, Description VARCHAR(50) COLLATE NOCASE);
CREATE TABLE NewsLetter (RecoDate DATETIME, AnalysisDate DATETIME, NiftyClose DOUBLE, NiftySupport VARCHAR(100) COLLATE NOCASE, NiftyResistance VARCHAR(100) COLLATE NOCASE, SensexClose DOUBLE, SensexSupport VARCHAR(100) COLLATE NOCASE, SensexResistance VARCHAR(100) COLLATE NOCASE, ViewIndex MEMO COLLATE NOCASE, ViewDay MEMO COLLATE NOCASE, DeletedYN INT);
CREATE TABLE TR_Reco (SQLStmt MEMO COLLATE NOCASE);
INSERT INTO RecoView (Code, Description) VALUES ('A', 'Accumulate'), ('B', 'Buy'), ('BA', 'Buy above'), ('S', 'Sell'), ('SB', 'Sell below');
INSERT INTO TimeFrame (Code, Description) VALUES ('DR', 'Derivative');
