-- Backup.dat: empty company database, the file a backup or export starts from
-- (Module5.BackUp_Database and FrmImp2.Transfer compact it to the chosen .MDB, then fill it).
-- Also the schema of Data.dat: the build runs this file, then Data.sql, to make Data.dat.
-- Tables and views of Module3.Create_Tables_Data written for SQLite:
--   IDENTITY key -> INTEGER PRIMARY KEY AUTOINCREMENT; bit NOT NULL -> DEFAULT 0 (an Access
--   Yes/No field starts as No); other declared type names as in Module3.
-- Added beyond Module3: ACC_D.Velverio and ACC_E.Velverio (written by FrmAN2 P10, reconcile).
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
    [Send] bit NOT NULL DEFAULT 0, [SSend] nvarchar(8), [UserName] nvarchar(50), [LastDate] date,
    [Velverio] bit NOT NULL DEFAULT 0);
CREATE TABLE [ACC_E] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [Num] int, [Money] nvarchar(25),
    [RMoney] nvarchar(10), [SolM] float, [NumCode] bigint, [Code] nvarchar(9), [Name] nvarchar(50),
    [Maden] float, [Daen] float, [Note] nvarchar(255), [Abeer] bit NOT NULL DEFAULT 0, [Date] date,
    [CCode] nvarchar(9), [Velverio] bit NOT NULL DEFAULT 0);
CREATE TABLE [ACC_W] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [City] nvarchar(50), [RCity] nvarchar(10),
    [Money] nvarchar(25), [RMoney] nvarchar(10), [SolM] float, [Stage1] nvarchar(50),
    [Stage2] nvarchar(50), [Stage3] nvarchar(50), [Stage4] nvarchar(50), [Stage5] nvarchar(50),
    [UserName] nvarchar(50), [LastDate] date);
CREATE TABLE [ACC_X] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Note] nvarchar(255), [UserName] nvarchar(50),
    [LastDate] date);
CREATE TABLE [ACC_Y] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Money] nvarchar(25), [RMoney] nvarchar(10),
    [PMoney] nvarchar(10), [SolM] float, [SolN] float, [SolO] smallint, [UserName] nvarchar(50),
    [LastDate] date);
CREATE TABLE [ACC_Z] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Ras] nvarchar(50), [UserName] nvarchar(50),
    [LastDate] date);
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
CREATE TABLE [Items1] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Code] nvarchar(15), [Desc] nvarchar(255),
    [DescE] nvarchar(255), [Price] float);
CREATE TABLE [Items2] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [Num] bigint, [Code] nvarchar(15),
    [Item] nvarchar(255), [ItemE] nvarchar(255), [Price] float, [Type] nvarchar(15));
CREATE TABLE [Items3] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Number] bigint, [Num] bigint, [City] nvarchar(50),
    [Price] float, [Type] nvarchar(10));
CREATE TABLE [List] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Table_Number] int, [Serial_Number] int,
    [Field_Name] nvarchar(255), [Field_Caption1] nvarchar(255), [Field_Caption2] nvarchar(255),
    [Field_Width] int, [Def_Field_Caption2] nvarchar(255), [Def_Field_Width] int,
    [Field_Type] nvarchar(1));
CREATE TABLE [Panel] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [Desc] nvarchar(100), [Type] nvarchar(50),
    [Alert] int, [SAlert] nvarchar(10), [Date] date);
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
CREATE TABLE [Users] (
    [Number] INTEGER PRIMARY KEY AUTOINCREMENT, [UserName] nvarchar(50), [PassWord] nvarchar(50),
    [Net] bit NOT NULL DEFAULT 0, [Code] bit NOT NULL DEFAULT 0, [1] bit NOT NULL DEFAULT 0,
    [2] bit NOT NULL DEFAULT 0, [3] bit NOT NULL DEFAULT 0, [4] bit NOT NULL DEFAULT 0,
    [5] bit NOT NULL DEFAULT 0, [6] bit NOT NULL DEFAULT 0, [7] bit NOT NULL DEFAULT 0,
    [8] bit NOT NULL DEFAULT 0, [9] bit NOT NULL DEFAULT 0, [10] bit NOT NULL DEFAULT 0,
    [11] bit NOT NULL DEFAULT 0, [12] bit NOT NULL DEFAULT 0, [13] bit NOT NULL DEFAULT 0,
    [14] bit NOT NULL DEFAULT 0, [15] bit NOT NULL DEFAULT 0, [16] bit NOT NULL DEFAULT 0,
    [17] bit NOT NULL DEFAULT 0, [18] bit NOT NULL DEFAULT 0, [19] bit NOT NULL DEFAULT 0,
    [20] bit NOT NULL DEFAULT 0, [21] bit NOT NULL DEFAULT 0, [22] bit NOT NULL DEFAULT 0,
    [23] bit NOT NULL DEFAULT 0, [24] bit NOT NULL DEFAULT 0, [25] bit NOT NULL DEFAULT 0,
    [26] bit NOT NULL DEFAULT 0, [27] bit NOT NULL DEFAULT 0, [28] bit NOT NULL DEFAULT 0,
    [29] bit NOT NULL DEFAULT 0, [30] bit NOT NULL DEFAULT 0, [31] bit NOT NULL DEFAULT 0,
    [32] bit NOT NULL DEFAULT 0, [33] bit NOT NULL DEFAULT 0, [34] bit NOT NULL DEFAULT 0,
    [35] bit NOT NULL DEFAULT 0, [36] bit NOT NULL DEFAULT 0, [37] bit NOT NULL DEFAULT 0,
    [38] bit NOT NULL DEFAULT 0, [39] bit NOT NULL DEFAULT 0, [40] bit NOT NULL DEFAULT 0,
    [41] bit NOT NULL DEFAULT 0, [42] bit NOT NULL DEFAULT 0, [43] bit NOT NULL DEFAULT 0,
    [44] bit NOT NULL DEFAULT 0, [45] bit NOT NULL DEFAULT 0, [46] bit NOT NULL DEFAULT 0,
    [47] bit NOT NULL DEFAULT 0, [48] bit NOT NULL DEFAULT 0, [49] bit NOT NULL DEFAULT 0,
    [50] bit NOT NULL DEFAULT 0, [51] bit NOT NULL DEFAULT 0, [52] bit NOT NULL DEFAULT 0,
    [53] bit NOT NULL DEFAULT 0, [54] bit NOT NULL DEFAULT 0, [55] bit NOT NULL DEFAULT 0,
    [56] bit NOT NULL DEFAULT 0, [57] bit NOT NULL DEFAULT 0, [58] bit NOT NULL DEFAULT 0,
    [59] bit NOT NULL DEFAULT 0, [60] bit NOT NULL DEFAULT 0, [61] bit NOT NULL DEFAULT 0,
    [62] bit NOT NULL DEFAULT 0, [63] bit NOT NULL DEFAULT 0, [64] bit NOT NULL DEFAULT 0,
    [65] bit NOT NULL DEFAULT 0, [66] bit NOT NULL DEFAULT 0, [67] bit NOT NULL DEFAULT 0,
    [68] bit NOT NULL DEFAULT 0, [69] bit NOT NULL DEFAULT 0, [70] bit NOT NULL DEFAULT 0,
    [71] bit NOT NULL DEFAULT 0, [72] bit NOT NULL DEFAULT 0, [73] bit NOT NULL DEFAULT 0,
    [74] bit NOT NULL DEFAULT 0, [75] bit NOT NULL DEFAULT 0, [76] bit NOT NULL DEFAULT 0,
    [77] bit NOT NULL DEFAULT 0, [78] bit NOT NULL DEFAULT 0, [79] bit NOT NULL DEFAULT 0,
    [80] bit NOT NULL DEFAULT 0, [81] bit NOT NULL DEFAULT 0, [82] bit NOT NULL DEFAULT 0,
    [83] bit NOT NULL DEFAULT 0, [84] bit NOT NULL DEFAULT 0, [85] bit NOT NULL DEFAULT 0,
    [86] bit NOT NULL DEFAULT 0, [87] bit NOT NULL DEFAULT 0, [88] bit NOT NULL DEFAULT 0,
    [89] bit NOT NULL DEFAULT 0, [90] bit NOT NULL DEFAULT 0, [91] bit NOT NULL DEFAULT 0,
    [92] bit NOT NULL DEFAULT 0, [93] bit NOT NULL DEFAULT 0, [94] bit NOT NULL DEFAULT 0,
    [95] bit NOT NULL DEFAULT 0, [96] bit NOT NULL DEFAULT 0, [97] bit NOT NULL DEFAULT 0,
    [98] bit NOT NULL DEFAULT 0, [99] bit NOT NULL DEFAULT 0, [100] bit NOT NULL DEFAULT 0,
    [101] bit NOT NULL DEFAULT 0, [102] bit NOT NULL DEFAULT 0, [103] bit NOT NULL DEFAULT 0,
    [104] bit NOT NULL DEFAULT 0, [105] bit NOT NULL DEFAULT 0, [106] bit NOT NULL DEFAULT 0,
    [107] bit NOT NULL DEFAULT 0, [108] bit NOT NULL DEFAULT 0, [109] bit NOT NULL DEFAULT 0,
    [110] bit NOT NULL DEFAULT 0, [111] bit NOT NULL DEFAULT 0, [112] bit NOT NULL DEFAULT 0,
    [113] bit NOT NULL DEFAULT 0, [114] bit NOT NULL DEFAULT 0, [115] bit NOT NULL DEFAULT 0,
    [116] bit NOT NULL DEFAULT 0, [117] bit NOT NULL DEFAULT 0, [118] bit NOT NULL DEFAULT 0,
    [119] bit NOT NULL DEFAULT 0, [120] bit NOT NULL DEFAULT 0, [121] bit NOT NULL DEFAULT 0,
    [122] bit NOT NULL DEFAULT 0, [123] bit NOT NULL DEFAULT 0, [124] bit NOT NULL DEFAULT 0,
    [125] bit NOT NULL DEFAULT 0, [126] bit NOT NULL DEFAULT 0, [127] bit NOT NULL DEFAULT 0,
    [128] bit NOT NULL DEFAULT 0, [129] bit NOT NULL DEFAULT 0, [130] bit NOT NULL DEFAULT 0,
    [131] bit NOT NULL DEFAULT 0, [132] bit NOT NULL DEFAULT 0, [133] bit NOT NULL DEFAULT 0,
    [134] bit NOT NULL DEFAULT 0, [135] bit NOT NULL DEFAULT 0, [136] bit NOT NULL DEFAULT 0,
    [137] bit NOT NULL DEFAULT 0, [138] bit NOT NULL DEFAULT 0, [139] bit NOT NULL DEFAULT 0,
    [140] bit NOT NULL DEFAULT 0, [141] bit NOT NULL DEFAULT 0, [142] bit NOT NULL DEFAULT 0,
    [143] bit NOT NULL DEFAULT 0, [144] bit NOT NULL DEFAULT 0, [145] bit NOT NULL DEFAULT 0,
    [146] bit NOT NULL DEFAULT 0, [147] bit NOT NULL DEFAULT 0, [148] bit NOT NULL DEFAULT 0,
    [149] bit NOT NULL DEFAULT 0, [150] bit NOT NULL DEFAULT 0, [151] bit NOT NULL DEFAULT 0,
    [152] bit NOT NULL DEFAULT 0, [153] bit NOT NULL DEFAULT 0, [154] bit NOT NULL DEFAULT 0,
    [155] bit NOT NULL DEFAULT 0, [156] bit NOT NULL DEFAULT 0, [157] bit NOT NULL DEFAULT 0,
    [158] bit NOT NULL DEFAULT 0, [159] bit NOT NULL DEFAULT 0, [160] bit NOT NULL DEFAULT 0,
    [161] bit NOT NULL DEFAULT 0, [162] bit NOT NULL DEFAULT 0, [163] bit NOT NULL DEFAULT 0,
    [164] bit NOT NULL DEFAULT 0, [165] bit NOT NULL DEFAULT 0, [166] bit NOT NULL DEFAULT 0,
    [167] bit NOT NULL DEFAULT 0, [168] bit NOT NULL DEFAULT 0, [169] bit NOT NULL DEFAULT 0);
CREATE VIEW [ACC_D_E] (
    [Number], [Date], [NumB], [NumRec], [NumInv], [Code], [NoInv], [Maden], [Daen], [Betwen],
    [Money], [RMoney], [SolM], [NumCodeD], [CodeD], [NameD], [Note], [Abeer], [SP], [Audit],
    [Send], [SSend], [UserName], [LastDate], [E_Number], [Num], [E_Money], [E_RMoney], [E_SolM],
    [NumCode], [E_Code], [Name], [E_Maden], [E_Daen], [E_Note], [E_Abeer], [E_Date], [Amount])
AS SELECT
    ACC_D.Number, ACC_D.Date, ACC_D.NumB, ACC_D.NumRec, ACC_D.NumInv, ACC_D.Code, ACC_D.NoInv,
    ACC_D.Maden, ACC_D.Daen, ACC_D.Betwen, ACC_D.Money, ACC_D.RMoney, ACC_D.SolM, ACC_D.NumCodeD,
    ACC_D.CodeD, ACC_D.NameD, ACC_D.Note, ACC_D.Abeer, ACC_D.SP, ACC_D.Audit, ACC_D.Send,
    ACC_D.SSend, ACC_D.UserName, ACC_D.LastDate, ACC_E.Number, ACC_E.Num, ACC_E.Money,
    ACC_E.RMoney, ACC_E.SolM, ACC_E.NumCode, ACC_E.Code, ACC_E.Name, ACC_E.Maden, ACC_E.Daen,
    ACC_E.Note, ACC_E.Abeer, ACC_E.Date, (ACC_D.Maden + ACC_D.Daen)
  FROM ACC_D INNER JOIN ACC_E ON ACC_D.Number = ACC_E.Number;
CREATE VIEW [Items1_2] (
    [Number], [Code], [Desc], [DescE], [Price], [Number2], [Num], [Code2], [Item], [ItemE],
    [Price2], [Type])
AS SELECT
    Items1.Number, Items1.Code, Items1.[Desc], Items1.DescE, Items1.Price, Items2.Number,
    Items2.Num, Items2.Code, Items2.Item, Items2.ItemE, Items2.Price, Items2.Type
  FROM Items1 INNER JOIN Items2 ON Items1.Number = Items2.Number;
CREATE VIEW [Items2_3] (
    [Number], [Num], [Code], [Item], [ItemE], [Price], [Type], [Number3], [Num3], [City], [Price3],
    [Type3])
AS SELECT
    Items2.Number, Items2.Num, Items2.Code, Items2.Item, Items2.ItemE, Items2.Price, Items2.Type,
    Items3.Number, Items3.Num, Items3.City, Items3.Price, Items3.Type
  FROM Items2 INNER JOIN Items3 ON Items2.Number = Items3.Number;
CREATE VIEW [Ship_E_F] (
    [Number], [NumB], [NumRec], [NumInv], [Num_G], [Code], [Date], [City], [NumErs], [FCode],
    [FNameA], [FAddrA], [FNameE], [FAddrE], [FPhone], [TCode], [TNameA], [TAddrA], [TNameE],
    [TAddrE], [TPhone], [OCode], [ONameA], [OAddrA], [ONameE], [OAddrE], [OPhone], [Money1],
    [RMoney1], [SolM1], [Money2], [RMoney2], [SolM2], [NumTard], [FromTard], [ToTard], [KgAll],
    [KgS], [KgO], [SolKg], [Sum01], [Sum02], [Sum03], [Sum04], [Sum05], [Sum06], [Sum07], [Sum08],
    [Sum09], [Sum10], [Text01], [Text02], [Text03], [Text04], [Text05], [Goods], [NumCode1],
    [Code1], [Name1], [NumCode2], [Code2], [Name2], [NumCode3], [Code3], [Name3], [Note], [Locked],
    [UserName], [LastDate], [F_Number], [NumP], [F_NumInv], [F_NumErs], [NumTrd], [FrmTrd],
    [ToTrd], [DescA], [DescE], [TypeA], [TypeE], [Num], [KgOne], [S1], [S2], [S3], [F_KgAll],
    [First], [SNum], [SKgOne], [Quality], [SSize], [SolOne], [SolAll], [PType], [F_Num_G], [Stock])
AS SELECT
    Ship_E.Number, Ship_E.NumB, Ship_E.NumRec, Ship_E.NumInv, Ship_E.Num_G, Ship_E.Code,
    Ship_E.Date, Ship_E.City, Ship_E.NumErs, Ship_E.FCode, Ship_E.FNameA, Ship_E.FAddrA,
    Ship_E.FNameE, Ship_E.FAddrE, Ship_E.FPhone, Ship_E.TCode, Ship_E.TNameA, Ship_E.TAddrA,
    Ship_E.TNameE, Ship_E.TAddrE, Ship_E.TPhone, Ship_E.OCode, Ship_E.ONameA, Ship_E.OAddrA,
    Ship_E.ONameE, Ship_E.OAddrE, Ship_E.OPhone, Ship_E.Money1, Ship_E.RMoney1, Ship_E.SolM1,
    Ship_E.Money2, Ship_E.RMoney2, Ship_E.SolM2, Ship_E.NumTard, Ship_E.FromTard, Ship_E.ToTard,
    Ship_E.KgAll, Ship_E.KgS, Ship_E.KgO, Ship_E.SolKg, Ship_E.Sum01, Ship_E.Sum02, Ship_E.Sum03,
    Ship_E.Sum04, Ship_E.Sum05, Ship_E.Sum06, Ship_E.Sum07, Ship_E.Sum08, Ship_E.Sum09,
    Ship_E.Sum10, Ship_E.Text01, Ship_E.Text02, Ship_E.Text03, Ship_E.Text04, Ship_E.Text05,
    Ship_E.Goods, Ship_E.NumCode1, Ship_E.Code1, Ship_E.Name1, Ship_E.NumCode2, Ship_E.Code2,
    Ship_E.Name2, Ship_E.NumCode3, Ship_E.Code3, Ship_E.Name3, Ship_E.Note, Ship_E.Locked,
    Ship_E.UserName, Ship_E.LastDate, Ship_F.Number, Ship_F.NumP, Ship_F.NumInv, Ship_F.NumErs,
    Ship_F.NumTrd, Ship_F.FrmTrd, Ship_F.ToTrd, Ship_F.DescA, Ship_F.DescE, Ship_F.TypeA,
    Ship_F.TypeE, Ship_F.Num, Ship_F.KgOne, Ship_F.S1, Ship_F.S2, Ship_F.S3, Ship_F.KgAll,
    Ship_F.First, Ship_F.SNum, Ship_F.SKgOne, Ship_F.Quality, Ship_F.SSize, Ship_F.SolOne,
    Ship_F.SolAll, Ship_F.PType, Ship_F.Num_G, Ship_F.Stock
  FROM Ship_E INNER JOIN Ship_F ON Ship_E.Number = Ship_F.Number WHERE Ship_E.FromTard <> 0;
