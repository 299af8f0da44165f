-- Report\Report.mdb: scratch tables the two Report.mdb print paths fill and empty
-- (FrmAN2 P12: Save, ACC_A, FrmAN2; FrmQN3: Constants, ACC_D, ACC_E, Temp) and the tables
-- the Repair menu empties (FrmMain.Menus.vb). Layouts as the same-named company tables;
-- FrmAN2 = Module3.Create_Tables layout 1 (filled by INSERT ... SELECT * from Temp.mdb).

CREATE TABLE [ACC_A] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Code] nvarchar(9), [Name] nvarchar(50),
    [CodeR] nvarchar(9), [NameR] nvarchar(50), [Mos] tinyint, [NoName] bit NOT NULL DEFAULT 0,
    [SNoName] nvarchar(5), [NameKh] nvarchar(20), [Maden] float, [Daen] float, [Sol] float,
    [Bak] float, [Rased] float, [SRased] nvarchar(4), [Money] nvarchar(25), [RMoney] nvarchar(10),
    [Kind] nvarchar(20), [KindR] nvarchar(50), [Date] date, [Note] nvarchar(120),
    [Nationality] nvarchar(25), [Phone1] nvarchar(15), [Phone2] nvarchar(15),
    [Phone3] nvarchar(15), [Fax] nvarchar(15), [Identity] nvarchar(25), [EMail] nvarchar(80),
    [Web] nvarchar(80), [Addr1] nvarchar(50), [Addr2] nvarchar(50), [Addr3] nvarchar(50),
    [Addr4] nvarchar(80), [Addr5] nvarchar(30), [Addr6] nvarchar(120), [SP] bit NOT NULL DEFAULT 0,
    [Select] nvarchar(1), [UserName] nvarchar(50), [LastDate] date);
CREATE TABLE [ACC_B] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Code] nvarchar(9), [NameA] nvarchar(80),
    [NameE] nvarchar(80), [CodeR] nvarchar(9), [NameR] nvarchar(80),
    [NoName] bit NOT NULL DEFAULT 0, [SNoName] nvarchar(5), [Mos] tinyint, [AddrA] nvarchar(120),
    [AddrE] nvarchar(120), [Phone1] nvarchar(25), [Phone2] nvarchar(25), [Phone3] nvarchar(25),
    [Note] nvarchar(120), [FileName] nvarchar(225), [UserName] nvarchar(50), [LastDate] date);
CREATE TABLE [ACC_D] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Date] date, [NumB] bigint, [NumRec] nvarchar(15),
    [NumInv] bigint, [Code] tinyint, [NoInv] nvarchar(20), [Maden] float, [Daen] float,
    [Betwen] float, [Money] nvarchar(25), [RMoney] nvarchar(10), [SolM] float, [NumCodeD] bigint,
    [CodeD] nvarchar(9), [NameD] nvarchar(50), [Note] nvarchar(255),
    [Abeer] bit NOT NULL DEFAULT 0, [SP] bit NOT NULL DEFAULT 0, [Audit] bit NOT NULL DEFAULT 0,
    [Send] bit NOT NULL DEFAULT 0, [SSend] nvarchar(8), [UserName] nvarchar(50), [LastDate] date);
CREATE TABLE [ACC_E] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [Num] int, [Money] nvarchar(25),
    [RMoney] nvarchar(10), [SolM] float, [NumCode] bigint, [Code] nvarchar(9), [Name] nvarchar(50),
    [Maden] float, [Daen] float, [Note] nvarchar(255), [Abeer] bit NOT NULL DEFAULT 0, [Date] date);
CREATE TABLE [Constants] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Check0] bit NOT NULL DEFAULT 0,
    [Check1] bit NOT NULL DEFAULT 0, [Check2] bit NOT NULL DEFAULT 0,
    [Check3] bit NOT NULL DEFAULT 0, [Check4] bit NOT NULL DEFAULT 0,
    [Check5] bit NOT NULL DEFAULT 0, [Check6] bit NOT NULL DEFAULT 0,
    [Check7] bit NOT NULL DEFAULT 0, [Check8] bit NOT NULL DEFAULT 0,
    [Check9] bit NOT NULL DEFAULT 0, [Check10] bit NOT NULL DEFAULT 0,
    [Check11] bit NOT NULL DEFAULT 0, [Check12] bit NOT NULL DEFAULT 0,
    [Check13] bit NOT NULL DEFAULT 0, [Check14] bit NOT NULL DEFAULT 0,
    [Check15] bit NOT NULL DEFAULT 0, [Check16] bit NOT NULL DEFAULT 0,
    [Check17] bit NOT NULL DEFAULT 0, [Check18] bit NOT NULL DEFAULT 0,
    [Check19] bit NOT NULL DEFAULT 0, [Check20] bit NOT NULL DEFAULT 0,
    [Check21] bit NOT NULL DEFAULT 0, [Check22] bit NOT NULL DEFAULT 0,
    [Check23] bit NOT NULL DEFAULT 0, [Check24] bit NOT NULL DEFAULT 0,
    [Check25] bit NOT NULL DEFAULT 0, [Check26] bit NOT NULL DEFAULT 0,
    [Check27] bit NOT NULL DEFAULT 0, [Check28] bit NOT NULL DEFAULT 0,
    [Check29] bit NOT NULL DEFAULT 0, [Check30] bit NOT NULL DEFAULT 0,
    [Check31] bit NOT NULL DEFAULT 0, [Check32] bit NOT NULL DEFAULT 0,
    [Check33] bit NOT NULL DEFAULT 0, [Check34] bit NOT NULL DEFAULT 0,
    [Check35] bit NOT NULL DEFAULT 0, [Check36] bit NOT NULL DEFAULT 0,
    [Check37] bit NOT NULL DEFAULT 0, [Check38] bit NOT NULL DEFAULT 0,
    [Check39] bit NOT NULL DEFAULT 0, [Money] nvarchar(25), [Money1] nvarchar(25),
    [RMoney1] nvarchar(10), [SolM1] float, [Money2] nvarchar(25), [RMoney2] nvarchar(10),
    [SolM2] float, [Money3] nvarchar(25), [RMoney3] nvarchar(10), [SolM3] float,
    [City] nvarchar(50), [Code1] nvarchar(9), [Name1] nvarchar(50), [Code2] nvarchar(9),
    [Name2] nvarchar(50), [Code3] nvarchar(9), [Name3] nvarchar(50), [Code4] nvarchar(9),
    [Name4] nvarchar(50), [NumCode1] bigint, [NumCode2] bigint, [NumCode3] bigint,
    [NumCode4] bigint, [UserName] nvarchar(50), [Title1] nvarchar(255), [Title2] nvarchar(255),
    [Title3] nvarchar(255), [Digits] tinyint, [DataBase] nvarchar(255));
CREATE TABLE [FrmAN2] (
    [Number] int, [NumRec] int, [NumInv] int, [RecInv] nvarchar(15), [NoInv] nvarchar(30),
    [Code] tinyint, [Date] smalldatetime, [Maden] float, [Daen] float, [Rased] float,
    [SRased] nvarchar(6), [Money] nvarchar(25), [RMoney] nvarchar(10), [SolM] float,
    [NumCodeA] int, [CodeA] nvarchar(9), [NameA] nvarchar(50), [NoteA] nvarchar(255),
    [SSend] nvarchar(8));
CREATE TABLE [Phones] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Code] nvarchar(50), [FirstName] nvarchar(100),
    [LastName] nvarchar(100), [Father] nvarchar(100), [Mother] nvarchar(100),
    [Palce] nvarchar(100), [Birthday] nvarchar(10), [DateBegin] nvarchar(10),
    [DateEnd] nvarchar(10), [Nationality] nvarchar(25), [Phone1] nvarchar(15),
    [Phone2] nvarchar(15), [Phone3] nvarchar(15), [Fax] nvarchar(15), [EMail] nvarchar(80),
    [Web] nvarchar(80), [Addr1] nvarchar(50), [Addr2] nvarchar(50), [Addr3] nvarchar(50),
    [Addr4] nvarchar(80), [Addr5] nvarchar(30), [Addr6] nvarchar(120), [Job] nvarchar(120),
    [Mark] nvarchar(120), [ByName] nvarchar(120), [Note] nvarchar(120), [UserName] nvarchar(50),
    [LastDate] date);
CREATE TABLE [Print1] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [City] nvarchar(50), [NumErs] nvarchar(50),
    [FNameA] nvarchar(80), [FAddrA] nvarchar(120), [FNameE] nvarchar(80), [FAddrE] nvarchar(120),
    [FPhone] nvarchar(120), [NumTard] int, [KgAll] float, [Sum1] float, [Sum2] float, [Sum3] float,
    [NTard] ntext);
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
CREATE TABLE [Ship_B] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [NumP] int, [Code] tinyint,
    [DescA] nvarchar(80), [DescE] nvarchar(80), [TypeA] nvarchar(10), [TypeE] nvarchar(10),
    [NumTrd] int, [Num] float, [SolOne] float, [SolAll] float, [Lines] nvarchar(8),
    [Gomrok] nvarchar(100), [KgS] float, [KgAll] float, [Quality] nvarchar(80),
    [SSize] nvarchar(80));
CREATE TABLE [Ship_C] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [NumP] int, [Code] tinyint,
    [DescA] nvarchar(80), [DescE] nvarchar(80), [TypeA] nvarchar(10), [TypeE] nvarchar(10),
    [NumTrd] int, [Num] float, [SolOne] float, [SolAll] float, [Lines] nvarchar(8),
    [Gomrok] nvarchar(100), [KgS] float, [KgAll] float, [Notes] ntext);
CREATE TABLE [Ship_D] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [NumP] int, [Code] tinyint,
    [DescA] nvarchar(80), [DescE] nvarchar(80), [NumTrd] int, [KgAll] float, [Note] nvarchar(100));
CREATE TABLE [Ship_E] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [NumB] int, [NumRec] nvarchar(15), [NumInv] bigint,
    [Num_G] bigint, [Code] tinyint, [Date] date, [City] nvarchar(50), [NumErs] nvarchar(50),
    [FCode] nvarchar(9), [FNameA] nvarchar(80), [FAddrA] nvarchar(120), [FNameE] nvarchar(80),
    [FAddrE] nvarchar(120), [FPhone] nvarchar(120), [TCode] nvarchar(9), [TNameA] nvarchar(80),
    [TAddrA] nvarchar(120), [TNameE] nvarchar(80), [TAddrE] nvarchar(120), [TPhone] nvarchar(120),
    [OCode] nvarchar(9), [ONameA] nvarchar(80), [OAddrA] nvarchar(120), [ONameE] nvarchar(80),
    [OAddrE] nvarchar(120), [OPhone] nvarchar(120), [Money1] nvarchar(25), [RMoney1] nvarchar(10),
    [SolM1] float, [Money2] nvarchar(25), [RMoney2] nvarchar(10), [SolM2] float, [NumTard] int,
    [FromTard] int, [ToTard] int, [KgAll] float, [KgS] float, [KgO] float, [SolKg] float,
    [Sum01] float, [Sum02] float, [Sum03] float, [Sum04] float, [Sum05] float, [Sum06] float,
    [Sum07] float, [Sum08] float, [Sum09] float, [Sum10] float, [Text01] nvarchar(80),
    [Text02] nvarchar(80), [Text03] nvarchar(80), [Text04] nvarchar(80), [Text05] nvarchar(80),
    [Goods] ntext, [NumCode1] bigint, [Code1] nvarchar(9), [Name1] nvarchar(50), [NumCode2] bigint,
    [Code2] nvarchar(9), [Name2] nvarchar(50), [NumCode3] bigint, [Code3] nvarchar(9),
    [Name3] nvarchar(50), [Note] nvarchar(225), [Locked] nvarchar(1), [UserName] nvarchar(50),
    [LastDate] date);
CREATE TABLE [Ship_F] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [NumP] int, [NumInv] bigint,
    [NumErs] nvarchar(50), [NumTrd] int, [FrmTrd] int, [ToTrd] int, [DescA] nvarchar(80),
    [DescE] nvarchar(80), [TypeA] nvarchar(10), [TypeE] nvarchar(10), [Num] float, [KgOne] float,
    [S1] float, [S2] float, [S3] float, [KgAll] float, [First] tinyint, [SNum] float,
    [SKgOne] float, [Quality] nvarchar(80), [SSize] nvarchar(80), [SolOne] float, [SolAll] float,
    [PType] nvarchar(10), [Num_G] bigint, [Stock] nvarchar(50));
CREATE TABLE [Ship_G] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [NumB] bigint, [NumRec] nvarchar(15), [Date] date,
    [Name] nvarchar(80), [Addr] nvarchar(120), [Phone] nvarchar(120), [SName] nvarchar(80),
    [SAddr] nvarchar(120), [Sum01] float, [Sum02] float, [Sum03] float, [Sum04] float,
    [Sum05] float, [Sum06] float, [Sum07] float, [Sum08] float, [Sum09] float, [Sum10] float,
    [NumTard] int, [KgAll] float, [Goods] ntext, [STard] ntext, [Note] nvarchar(255),
    [UserName] nvarchar(50), [LastDate] date);
CREATE TABLE [Temp] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [Total1] nvarchar(255),
    [Total2] nvarchar(255), [Money1] nvarchar(50), [Money2] nvarchar(50), [Text01] nvarchar(255),
    [Text02] nvarchar(255), [Text03] nvarchar(255), [Text04] nvarchar(255), [Text05] nvarchar(255),
    [Text06] nvarchar(255), [Text07] nvarchar(255), [Text08] nvarchar(255), [Text09] nvarchar(255),
    [Text10] nvarchar(255));
