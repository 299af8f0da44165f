-- Temp\Temp.mdb: scratch tables. Temp.Number is the AutoNumber whose next value names each
-- per-run table (Module3.Get_TableName, Create_Tables); Ship_A/Ship_F hold the rows of
-- report 62 (FrmIA2) and FrmBA6; Save is only emptied (Repair menu).
CREATE TABLE [Temp] ([Number] INTEGER PRIMARY KEY AUTOINCREMENT);

CREATE TABLE [Save] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [CodeA] nvarchar(50), [FDate] date, [TDate] date,
    [SMoney] nvarchar(50), [AMoney] nvarchar(50), [SName] nvarchar(70), [Stock] nvarchar(70),
    [Group] nvarchar(70), [Text01] nvarchar(255), [Text02] nvarchar(255), [Text03] nvarchar(255),
    [Text04] nvarchar(255), [Text05] nvarchar(255), [Text06] nvarchar(255), [Text07] nvarchar(255),
    [Text08] nvarchar(255), [Text09] nvarchar(255), [Text10] nvarchar(255));
CREATE TABLE [Ship_A] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [NumRec] bigint, [Date] date,
    [Customer] nvarchar(255), [City] nvarchar(50), [NumErs] nvarchar(50), [FNameA] nvarchar(255),
    [FAddrA] nvarchar(255), [TNameA] nvarchar(255), [TAddrA] nvarchar(255), [FNameE] nvarchar(255),
    [FAddrE] nvarchar(255), [TNameE] nvarchar(255), [TAddrE] nvarchar(255), [Money] nvarchar(25),
    [RMoney] nvarchar(10), [SolM] float, [NumTard] int, [KgAll] float, [KgNet] float,
    [SolAll] float, [Stage1] nvarchar(50), [Stage2] nvarchar(50), [Stage3] nvarchar(50),
    [Stage4] nvarchar(50), [Stage5] nvarchar(50), [Text01] nvarchar(50), [Text02] nvarchar(50),
    [Text03] nvarchar(50), [Text04] nvarchar(50), [Text05] nvarchar(50), [Text06] nvarchar(80),
    [Text07] nvarchar(120), [Text08] nvarchar(50), [Text09] nvarchar(50), [Text10] nvarchar(25),
    [Text11] nvarchar(25), [Text12] nvarchar(25), [Text13] nvarchar(25), [Text14] nvarchar(25),
    [Txt01] nvarchar(35), [Txt02] nvarchar(35), [Txt03] nvarchar(35), [Txt04] nvarchar(35),
    [Txt05] nvarchar(35), [Txt06] nvarchar(35), [Txt07] nvarchar(35), [Txt08] nvarchar(35),
    [Txt09] nvarchar(80), [Txt10] nvarchar(35), [Txt11] nvarchar(35), [Txt12] nvarchar(35),
    [Txt13] nvarchar(35), [Txt14] nvarchar(35), [Txt15] nvarchar(35), [Txt16] nvarchar(255),
    [Txt17] nvarchar(14), [Txt18] nvarchar(255), [Txt19] nvarchar(35), [Note1] nvarchar(225),
    [Note2] nvarchar(225), [Note3] nvarchar(225), [Note4] nvarchar(225), [Locked] nvarchar(1),
    [NumCode1] bigint, [Code1] nvarchar(9), [Name1] nvarchar(50), [NumCode2] bigint,
    [Code2] nvarchar(9), [Name2] nvarchar(50), [UserName] nvarchar(50), [LastDate] date);
CREATE TABLE [Ship_F] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [NumP] int, [NumInv] bigint,
    [NumErs] nvarchar(50), [NumTrd] int, [FrmTrd] int, [ToTrd] int, [DescA] nvarchar(80),
    [DescE] nvarchar(80), [TypeA] nvarchar(10), [TypeE] nvarchar(10), [Num] float, [KgOne] float,
    [S1] float, [S2] float, [S3] float, [KgAll] float, [First] tinyint, [SNum] float,
    [SKgOne] float, [Quality] nvarchar(80), [SSize] nvarchar(80), [SolOne] float, [SolAll] float,
    [PType] nvarchar(10), [Num_G] bigint, [Stock] nvarchar(50));
