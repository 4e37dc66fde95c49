-- DyePro database: tables and seed rows (T-SQL, SQL Server 2016 or later).
-- Running it again starts the database afresh.
DROP TABLE IF EXISTS DP_ProcessDetail, DP_Process, DP_Customer, DP_Selections, users, DP_Log;

CREATE TABLE DP_Customer (
    CusId int IDENTITY(1,1) PRIMARY KEY,
    CusName nvarchar(50) NOT NULL
);

-- FormCategory: 0 recipe (配方), 1 process sheet (工艺单), 2 repair sheet (加修单).
-- FormNo of a sheet: yyMM and a four-digit running number.
CREATE TABLE DP_Process (
    ProcId int IDENTITY(1,1) PRIMARY KEY,
    FormCategory int NOT NULL,
    FormNo nvarchar(20) NOT NULL,
    ProcDate datetime NOT NULL,
    ColorNo nvarchar(30) NOT NULL,
    CusId int NULL REFERENCES DP_Customer (CusId),
    MatCode nvarchar(30) NOT NULL,
    MatName nvarchar(60) NOT NULL,
    ProdName nvarchar(60) NULL,
    ProdColor nvarchar(30) NULL,
    DyeLotNo nvarchar(30) NULL,
    Pieces int NULL,
    weight decimal(18,2) NULL,
    MachineNo nvarchar(20) NULL,
    Shift nvarchar(10) NULL,
    Remarks nvarchar(200) NULL
);

-- The lines of a recipe or sheet, printed in ID order.
CREATE TABLE DP_ProcessDetail (
    ID int IDENTITY(1,1) PRIMARY KEY,
    ProcId int NOT NULL REFERENCES DP_Process (ProcId),
    StepName nvarchar(30) NOT NULL,
    DyeName nvarchar(60) NOT NULL,
    Dosage decimal(18,3) NOT NULL,
    Unit nvarchar(10) NULL
);

-- Pick lists; mark 3 holds the process step names (the step-name adapter inserts no mark).
CREATE TABLE DP_Selections (
    ID int IDENTITY(1,1) PRIMARY KEY,
    mark int NULL DEFAULT 3,
    selectedindex int NULL,
    selectedname nvarchar(30) NULL
);

CREATE TABLE users (
    UserID int IDENTITY(1,1) PRIMARY KEY,
    UserName nvarchar(30) NOT NULL,
    a1 bit NOT NULL,
    a2 bit NOT NULL,
    a4 bit NOT NULL,
    a5 bit NOT NULL,
    b21 bit NOT NULL,
    b31 bit NOT NULL
);

CREATE TABLE DP_Log (
    ID int IDENTITY(1,1) PRIMARY KEY,
    LogTime datetime NOT NULL,
    UserName nvarchar(30) NULL,
    FormName nvarchar(50) NULL,
    Operation nvarchar(20) NULL,
    Detail nvarchar(200) NULL
);

INSERT INTO users (UserName, a1, a2, a4, a5, b21, b31) VALUES (N'admin', 1, 1, 1, 1, 1, 1);

INSERT INTO DP_Customer (CusName) VALUES (N'华丰纺织'), (N'永兴制衣'), (N'东方针织');

INSERT INTO DP_Selections (mark, selectedindex, selectedname) VALUES
    (3, 1, N'前处理'), (3, 2, N'染色'), (3, 3, N'水洗'), (3, 4, N'皂洗'), (3, 5, N'固色'), (3, 6, N'柔软');

INSERT INTO DP_Process (FormCategory, FormNo, ProcDate, ColorNo, CusId, MatCode, MatName, ProdColor, Remarks) VALUES
    (0, N'', '2026-08-01', N'C1001', 1, N'M001', N'全棉汗布', N'大红', N'活性染料'),
    (0, N'', '2026-08-01', N'C1002', 2, N'M002', N'涤棉府绸', N'藏青', NULL),
    (0, N'', '2026-08-01', N'C2001', 3, N'M003', N'涤纶针织布', N'翠绿', N'分散染料');

INSERT INTO DP_ProcessDetail (ProcId, StepName, DyeName, Dosage, Unit) VALUES
    (1, N'前处理', N'精练剂', 1.000, N'g/L'),
    (1, N'染色', N'活性红 3BS', 2.500, N'%'),
    (1, N'染色', N'元明粉', 60.000, N'g/L'),
    (1, N'皂洗', N'皂洗剂', 1.500, N'g/L'),
    (2, N'染色', N'活性藏青 B', 4.200, N'%'),
    (2, N'固色', N'固色剂', 2.000, N'g/L'),
    (3, N'染色', N'分散翠蓝 S-GL', 1.800, N'%'),
    (3, N'柔软', N'柔软剂', 3.000, N'g/L');
