''' <summary>
''' Creates the database objects the program's tables and views rely on, and also creates scratch
''' tables on a second connection. Create_Tables_Data runs a fixed sequence of CREATE TABLE
''' statements through GSQLCmd on GSQLConnection, then CREATE VIEW statements that join tables made
''' earlier in the same run, so the tables must come first. Create_Tables builds one of five column
''' layouts, under a name the caller gives, through dbTemp. Get_TableName appends a blank row to
''' [Temp] through dbTemp and returns that row's [Number]. All three run under On Error Resume Next,
''' so a failed statement is skipped and the next one still runs.
''' </summary>
Module Module3

    Sub Create_Tables_Data()
        ' With resume-next handling, a CREATE that fails is skipped without any message and the
        ' following statements still run. A table or view that already exists is one such failure,
        ' so the procedure can be run against a database that already holds some of these objects.
        On Error Resume Next
        ' A is the loop counter that produces the numbered column names of [Users].
        Dim A As Long
        Dim gStr As String

        ' Every table here gets an IDENTITY (1, 1) key, so the server numbers rows 1, 2, 3 and
        ' inserts leave that column out. NOT FOR REPLICATION keeps replication agents' inserts
        ' from moving the seed. Columns declared bit NOT NULL have no default, so any insert into
        ' [ACC_A] must give [NoName] and [SP] values or it is rejected.
        gStr = "CREATE TABLE [ACC_A] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Code] nvarchar (9) NULL, [Name] nvarchar (50) NULL, [CodeR] nvarchar (9) NULL, [NameR] nvarchar (50) NULL, [Mos] tinyint NULL, [NoName] bit NOT NULL, [SNoName] nvarchar (5) NULL, [NameKh] nvarchar (20) NULL, [Maden] float NULL, [Daen] float NULL, [Sol] float NULL, [Bak] float NULL, [Rased] float NULL, [SRased] nvarchar (4) NULL, [Money] nvarchar (25) NULL, [RMoney] nvarchar (10) NULL, [Kind] nvarchar (20) NULL, [KindR] nvarchar (50) NULL, [Date] date NULL, [Note] nvarchar (120) NULL, [Nationality] nvarchar (25) NULL, [Phone1] nvarchar (15) NULL, [Phone2] nvarchar (15) NULL, [Phone3] nvarchar (15) NULL, [Fax] nvarchar (15) NULL, [Identity] nvarchar (25) NULL, [EMail] nvarchar (80) NULL, [Web] nvarchar (80) NULL, [Addr1] nvarchar (50) NULL, [Addr2] nvarchar (50) NULL, [Addr3] nvarchar (50) NULL, [Addr4] nvarchar (80) NULL, [Addr5] nvarchar (30) NULL, [Addr6] nvarchar (120) NULL, [SP] bit NOT NULL, [Select] nvarchar (1) NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL)"
        ' Each statement gets a new SqlCommand on the shared connection, which has to be open
        ' already. If it is closed, every ExecuteNonQuery fails and the resume-next hides all of
        ' those failures. GSQLCmd is overwritten each time, so afterwards it holds only the last
        ' statement.
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        ' The return value is discarded, so nothing here reports whether the table was created.
        GSQLCmd.ExecuteNonQuery()
        ' [Code] and [CodeR] keep the same nvarchar (9) width as in [ACC_A], so codes copied
        ' between the two tables fit without truncation.
        gStr = "CREATE TABLE [ACC_B] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Code] nvarchar (9) NULL, [NameA] nvarchar (80) NULL, [NameE] nvarchar (80) NULL, [CodeR] nvarchar (9) NULL, [NameR] nvarchar (80) NULL, [NoName] bit NOT NULL, [SNoName] nvarchar (5) NULL, [Mos] tinyint NULL, [AddrA] nvarchar (120) NULL, [AddrE] nvarchar (120) NULL, [Phone1] nvarchar (25) NULL, [Phone2] nvarchar (25) NULL, [Phone3] nvarchar (25) NULL, [Note] nvarchar (120) NULL, [FileName] nvarchar (225) NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [ACC_D] is the first side of the ACC_D_E view below: a row of ACC_E joins to it when
        ' ACC_E.[Number] equals this table's identity [Number]. [Velverio] is declared bit with no
        ' NULL clause, so its nullability follows the session's default setting. It is also left
        ' out of that view.
        gStr = "CREATE TABLE [ACC_D] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Date] date NULL, [NumB] bigint NULL, [NumRec] nvarchar (15) NULL, [NumInv] bigint NULL, [Code] tinyint NULL, [NoInv] nvarchar (20) NULL, [Maden] float NULL, [Daen] float NULL, [Betwen] float NULL, [Money] nvarchar (25) NULL, [RMoney] nvarchar (10) NULL, [SolM] float NULL, [NumCodeD] bigint NULL, [CodeD] nvarchar (9) NULL, [NameD] nvarchar (50) NULL, [Note] nvarchar (255) NULL, [Abeer] bit NOT NULL, [SP] bit NOT NULL, [Audit] bit NOT NULL, [Send] bit NOT NULL, [SSend] nvarchar (8) NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL, [Velverio] bit)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [ACC_E] numbers its own rows through [Id] and keeps [Number] as a nullable bigint that
        ' the view matches against ACC_D.[Number]. A row whose [Number] is NULL or matches no
        ' ACC_D row never appears in ACC_D_E.
        gStr = "CREATE TABLE [ACC_E] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Number] bigint NULL, [Num] int NULL, [Money] nvarchar (25) NULL, [RMoney] nvarchar (10) NULL, [SolM] float NULL, [NumCode] bigint NULL, [Code] nvarchar (9) NULL, [Name] nvarchar (50) NULL, [Maden] float NULL, [Daen] float NULL, [Note] nvarchar (255) NULL, [Abeer] bit NOT NULL, [Date] date NULL, [CCode] nvarchar (9) NULL, [Velverio] bit)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [ACC_W] has the same Money/RMoney/SolM trio as [ACC_D] and [ACC_E], plus five Stage
        ' columns. [Ship_A] repeats those Stage columns with the same nvarchar (50) width.
        gStr = "CREATE TABLE [ACC_W] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [City] nvarchar (50) NULL, [RCity] nvarchar (10) NULL, [Money] nvarchar (25) NULL, [RMoney] nvarchar (10) NULL, [SolM] float NULL, [Stage1] nvarchar (50) NULL, [Stage2] nvarchar (50) NULL, [Stage3] nvarchar (50) NULL, [Stage4] nvarchar (50) NULL, [Stage5] nvarchar (50) NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [ACC_X] and [ACC_Z] each hold one text value per row, plus the UserName/LastDate pair
        ' that many of these tables end with.
        gStr = "CREATE TABLE [ACC_X] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Note] nvarchar(255) NULL, [UserName] nvarchar(50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [SolO] is the only smallint column in this schema. [PMoney] has the same nvarchar (10)
        ' width as [RMoney].
        gStr = "CREATE TABLE [ACC_Y] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Money] nvarchar (25) NULL, [RMoney] nvarchar (10) NULL, [PMoney] nvarchar (10) NULL, [SolM] float NULL, [SolN] float NULL, [SolO] smallint NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        gStr = "CREATE TABLE [ACC_Z] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Ras] nvarchar(50) NULL, [UserName] nvarchar(50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Constants] has forty flags, Check0 through Check39, all bit NOT NULL with no default,
        ' so an insert is accepted only when all 40 are given. [DataBase] must stay bracketed
        ' because DATABASE is a reserved word in T-SQL.
        gStr = "CREATE TABLE [Constants] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Check0] bit NOT NULL, [Check1] bit NOT NULL, [Check2] bit NOT NULL, [Check3] bit NOT NULL, [Check4] bit NOT NULL, [Check5] bit NOT NULL, [Check6] bit NOT NULL, [Check7] bit NOT NULL, [Check8] bit NOT NULL, [Check9] bit NOT NULL, [Check10] bit NOT NULL, [Check11] bit NOT NULL, [Check12] bit NOT NULL, [Check13] bit NOT NULL, [Check14] bit NOT NULL, [Check15] bit NOT NULL, [Check16] bit NOT NULL, [Check17] bit NOT NULL, [Check18] bit NOT NULL, [Check19] bit NOT NULL, [Check20] bit NOT NULL, [Check21] bit NOT NULL, [Check22] bit NOT NULL, [Check23] bit NOT NULL, [Check24] bit NOT NULL, [Check25] bit NOT NULL, [Check26] bit NOT NULL, [Check27] bit NOT NULL, [Check28] bit NOT NULL, [Check29] bit NOT NULL, [Check30] bit NOT NULL, [Check31] bit NOT NULL, [Check32] bit NOT NULL, [Check33] bit NOT NULL, [Check34] bit NOT NULL, [Check35] bit NOT NULL, [Check36] bit NOT NULL, [Check37] bit NOT NULL, [Check38] bit NOT NULL, [Check39] bit NOT NULL, [Money] nvarchar (25) NULL, [Money1] nvarchar (25) NULL, [RMoney1] nvarchar (10) NULL, [SolM1] float NULL, [Money2] nvarchar (25) NULL, [RMoney2] nvarchar (10) NULL, [SolM2] float NULL, [Money3] nvarchar (25) NULL, [RMoney3] nvarchar (10) NULL, [SolM3] float NULL, [City] nvarchar (50) NULL, [Code1] nvarchar (9) NULL, [Name1] nvarchar (50) NULL, [Code2] nvarchar (9) NULL, [Name2] nvarchar (50) NULL, [Code3] nvarchar (9) NULL, [Name3] nvarchar (50) NULL, [Code4] nvarchar (9) NULL, [Name4] nvarchar (50) NULL, [NumCode1] bigint NULL, [NumCode2] bigint NULL, [NumCode3] bigint NULL, [NumCode4] bigint NULL, [UserName] nvarchar (50) NULL, [Title1] nvarchar (255) NULL, [Title2] nvarchar (255) NULL, [Title3] nvarchar (255) NULL, [Digits] tinyint NULL, [DataBase] nvarchar (255) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Desc] is bracketed because DESC is a reserved word. Any query that reads it must
        ' bracket it too, as the Items1_2 view does.
        gStr = "CREATE TABLE [Items1] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Code] nvarchar (15) NULL, [Desc] nvarchar (255) NULL, [DescE] nvarchar (255) NULL, [Price] float NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' Items2 numbers its rows through [Id]. Its nullable [Number] is the column both Items
        ' views join on.
        gStr = "CREATE TABLE [Items2] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Number] bigint NULL, [Num] bigint NULL, [Code] nvarchar (15) NULL, [Item] nvarchar (255) NULL, [ItemE] nvarchar (255) NULL, [Price] float NULL, [Type] nvarchar (15) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Type] is nvarchar (10) here but nvarchar (15) in Items2. Items2_3 shows the two side by
        ' side as [Type] and [Type3].
        gStr = "CREATE TABLE [Items3] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Number] bigint NULL, [Num] bigint NULL, [City] nvarchar (50) NULL, [Price] float NULL, [Type] nvarchar (10) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' The only constraint on [List] is its identity, so duplicate Table_Number/Serial_Number
        ' pairs are accepted. Each row keeps a caption and width next to Def_ copies of the second
        ' caption and of the width.
        gStr = "CREATE TABLE [List] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Table_Number] int NULL, [Serial_Number] int NULL, [Field_Name] nvarchar (255) NULL, [Field_Caption1] nvarchar (255) NULL, [Field_Caption2] nvarchar (255) NULL, [Field_Width] int NULL, [Def_Field_Caption2] nvarchar (255) NULL, [Def_Field_Width] int NULL, [Field_Type] nvarchar (1) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        gStr = "CREATE TABLE [Panel] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Desc] nvarchar (100) NULL, [Type] nvarchar (50) NULL, [Alert] int NULL, [SAlert] nvarchar (10) NULL, [Date] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Birthday], [DateBegin] and [DateEnd] are nvarchar (10) text, so the server does not
        ' check them as dates and sorts them as strings. Only [LastDate] is a real date column
        ' here.
        gStr = "CREATE TABLE [Phones] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Code] nvarchar (50) NULL, [FirstName] nvarchar (100) NULL, [LastName] nvarchar (100) NULL, [Father] nvarchar (100) NULL, [Mother] nvarchar (100) NULL, [Palce] nvarchar (100) NULL, [Birthday] nvarchar (10) NULL, [DateBegin] nvarchar (10) NULL, [DateEnd] nvarchar (10) NULL, [Nationality] nvarchar (25) NULL, [Phone1] nvarchar (15) NULL, [Phone2] nvarchar (15) NULL, [Phone3] nvarchar (15) NULL, [Fax] nvarchar (15) NULL, [EMail] nvarchar (80) NULL, [Web] nvarchar (80) NULL, [Addr1] nvarchar (50) NULL, [Addr2] nvarchar (50) NULL, [Addr3] nvarchar (50) NULL, [Addr4] nvarchar (80) NULL, [Addr5] nvarchar (30) NULL, [Addr6] nvarchar (120) NULL, [Job] nvarchar (120) NULL, [Mark] nvarchar (120) NULL, [ByName] nvarchar (120) NULL, [Note] nvarchar (120) NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [NTard] is ntext, which cannot be compared with = or used in ORDER BY or GROUP BY, so it
        ' can only be read or written as a whole value.
        gStr = "CREATE TABLE [Print1] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [City] nvarchar (50) NULL, [NumErs] nvarchar (50) NULL, [FNameA] nvarchar (80) NULL, [FAddrA] nvarchar (120) NULL, [FNameE] nvarchar (80) NULL, [FAddrE] nvarchar (120) NULL, [FPhone] nvarchar (120) NULL, [NumTard] int NULL, [KgAll] float NULL, [Sum1] float NULL, [Sum2] float NULL, [Sum3] float NULL, [NTard] ntext NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Group] is bracketed because GROUP is a reserved word. [FDate] and [TDate] are real date
        ' columns, unlike the text dates in [Phones].
        gStr = "CREATE TABLE [Save] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [CodeA] nvarchar (50) NULL, [FDate] date NULL, [TDate] date NULL, [SMoney] nvarchar (50) NULL, [AMoney] nvarchar (50) NULL, [SName] nvarchar (70) NULL, [Stock] nvarchar (70) NULL, [Group] nvarchar (70) NULL, [Text01] nvarchar (255) NULL, [Text02] nvarchar (255) NULL, [Text03] nvarchar (255) NULL, [Text04] nvarchar (255) NULL, [Text05] nvarchar (255) NULL, [Text06] nvarchar (255) NULL, [Text07] nvarchar (255) NULL, [Text08] nvarchar (255) NULL, [Text09] nvarchar (255) NULL, [Text10] nvarchar (255) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [NumRec] is bigint here, while [ACC_D], [Ship_E] and [Ship_G] store NumRec as nvarchar
        ' (15). A comparison between these tables therefore needs a type conversion.
        gStr = "CREATE TABLE [Ship_A] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [NumRec] bigint NULL, [Date] date NULL, [Customer] nvarchar (255) NULL, [City] nvarchar (50) NULL, [NumErs] nvarchar (50) NULL, [FNameA] nvarchar (255) NULL, [FAddrA] nvarchar (255) NULL, [TNameA] nvarchar (255) NULL, [TAddrA] nvarchar (255) NULL, [FNameE] nvarchar (255) NULL, [FAddrE] nvarchar (255) NULL, [TNameE] nvarchar (255) NULL, [TAddrE] nvarchar (255) NULL, [Money] nvarchar (25) NULL, [RMoney] nvarchar (10) NULL, [SolM] float NULL, [NumTard] int NULL, [KgAll] float NULL, [KgNet] float NULL, [SolAll] float NULL, [Stage1] nvarchar (50) NULL, [Stage2] nvarchar (50) NULL, [Stage3] nvarchar (50) NULL, [Stage4] nvarchar (50) NULL, [Stage5] nvarchar (50) NULL, [Text01] nvarchar (50) NULL, [Text02] nvarchar (50) NULL, [Text03] nvarchar (50) NULL, [Text04] nvarchar (50) NULL, [Text05] nvarchar (50) NULL, [Text06] nvarchar (80) NULL, [Text07] nvarchar (120) NULL, [Text08] nvarchar (50) NULL, [Text09] nvarchar (50) NULL, [Text10] nvarchar (25) NULL, [Text11] nvarchar (25) NULL, [Text12] nvarchar (25) NULL, [Text13] nvarchar (25) NULL, [Text14] nvarchar (25) NULL, [Txt01] nvarchar (35) NULL, [Txt02] nvarchar (35) NULL, [Txt03] nvarchar (35) NULL, [Txt04] nvarchar (35) NULL, [Txt05] nvarchar (35) NULL, [Txt06] nvarchar (35) NULL, [Txt07] nvarchar (35) NULL, [Txt08] nvarchar (35) NULL, [Txt09] nvarchar (80) NULL, [Txt10] nvarchar (35) NULL, [Txt11] nvarchar (35) NULL, [Txt12] nvarchar (35) NULL, [Txt13] nvarchar (35) NULL, [Txt14] nvarchar (35) NULL, [Txt15] nvarchar (35) NULL, [Txt16] nvarchar (255) NULL, [Txt17] nvarchar (14) NULL, [Txt18] nvarchar (255) NULL, [Txt19] nvarchar (35) NULL, [Note1] nvarchar (225) NULL, [Note2] nvarchar (225) NULL, [Note3] nvarchar (225) NULL, [Note4] nvarchar (225) NULL, [Locked] nvarchar (1) NULL, [NumCode1] bigint NULL, [Code1] nvarchar (9) NULL, [Name1] nvarchar (50) NULL, [NumCode2] bigint NULL, [Code2] nvarchar (9) NULL, [Name2] nvarchar (50) NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Ship_B], [Ship_C] and [Ship_D] share the leading columns Id, Number, NumP, Code, DescA
        ' and DescE, each with its own identity [Id] and a nullable [Number].
        gStr = "CREATE TABLE [Ship_B] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Number] bigint NULL, [NumP] int NULL, [Code] tinyint NULL, [DescA] nvarchar (80) NULL, [DescE] nvarchar (80) NULL, [TypeA] nvarchar (10) NULL, [TypeE] nvarchar (10) NULL, [NumTrd] int NULL, [Num] float NULL, [SolOne] float NULL, [SolAll] float NULL, [Lines] nvarchar (8) NULL, [Gomrok] nvarchar (100) NULL, [KgS] float NULL, [KgAll] float NULL, [Quality] nvarchar (80) NULL, [SSize] nvarchar (80) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Ship_C] is [Ship_B] with [Quality] and [SSize] replaced by an ntext [Notes].
        gStr = "CREATE TABLE [Ship_C] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Number] bigint NULL, [NumP] int NULL, [Code] tinyint NULL, [DescA] nvarchar (80) NULL, [DescE] nvarchar (80) NULL, [TypeA] nvarchar (10) NULL, [TypeE] nvarchar (10) NULL, [NumTrd] int NULL, [Num] float NULL, [SolOne] float NULL, [SolAll] float NULL, [Lines] nvarchar (8) NULL, [Gomrok] nvarchar (100) NULL, [KgS] float NULL, [KgAll] float NULL, [Notes] ntext NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Ship_D] keeps only the descriptions, [NumTrd], [KgAll] and a 100-character note.
        gStr = "CREATE TABLE [Ship_D] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Number] bigint NULL, [NumP] int NULL, [Code] tinyint NULL, [DescA] nvarchar (80) NULL, [DescE] nvarchar (80) NULL, [NumTrd] int NULL, [KgAll] float NULL, [Note] nvarchar (100) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Ship_E] is the first side of Ship_E_F: its identity [Number] is matched by
        ' Ship_F.[Number], and its [FromTard] decides which rows the view shows. Its [NumB] is
        ' int, while [ACC_D] and [Ship_G] use bigint for NumB.
        gStr = "CREATE TABLE [Ship_E] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [NumB] int NULL, [NumRec] nvarchar (15) NULL, [NumInv] bigint NULL, [Num_G] bigint NULL, [Code] tinyint NULL, [Date] date NULL, [City] nvarchar (50) NULL, [NumErs] nvarchar (50) NULL, [FCode] nvarchar (9) NULL, [FNameA] nvarchar (80) NULL, [FAddrA] nvarchar (120) NULL, [FNameE] nvarchar (80) NULL, [FAddrE] nvarchar (120) NULL, [FPhone] nvarchar (120) NULL, [TCode] nvarchar (9) NULL, [TNameA] nvarchar (80) NULL, [TAddrA] nvarchar (120) NULL, [TNameE] nvarchar (80) NULL, [TAddrE] nvarchar (120) NULL, [TPhone] nvarchar (120) NULL, [OCode] nvarchar (9) NULL, [ONameA] nvarchar (80) NULL, [OAddrA] nvarchar (120) NULL, [ONameE] nvarchar (80) NULL, [OAddrE] nvarchar (120) NULL, [OPhone] nvarchar (120) NULL, [Money1] nvarchar (25) NULL, [RMoney1] nvarchar (10) NULL, [SolM1] float NULL, [Money2] nvarchar (25) NULL, [RMoney2] nvarchar (10) NULL, [SolM2] float NULL, [NumTard] int NULL, [FromTard] int NULL, [ToTard] int NULL, [KgAll] float NULL, [KgS] float NULL, [KgO] float NULL, [SolKg] float NULL, [Sum01] float NULL, [Sum02] float NULL, [Sum03] float NULL, [Sum04] float NULL, [Sum05] float NULL, [Sum06] float NULL, [Sum07] float NULL, [Sum08] float NULL, [Sum09] float NULL, [Sum10] float NULL, [Text01] nvarchar (80) NULL, [Text02] nvarchar (80) NULL, [Text03] nvarchar (80) NULL, [Text04] nvarchar (80) NULL, [Text05] nvarchar (80) NULL, [Goods] ntext NULL, [NumCode1] bigint NULL, [Code1] nvarchar (9) NULL, [Name1] nvarchar (50) NULL, [NumCode2] bigint NULL, [Code2] nvarchar (9) NULL, [Name2] nvarchar (50) NULL, [NumCode3] bigint NULL, [Code3] nvarchar (9) NULL, [Name3] nvarchar (50) NULL, [Note] nvarchar (225) NULL, [Locked] nvarchar (1) NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Ship_F] names its range columns FrmTrd/ToTrd where [Ship_E] uses FromTard/ToTard. It
        ' repeats NumInv, NumErs, KgAll and Num_G from [Ship_E], and the view renames those copies
        ' with an F_ prefix so both can be selected together.
        gStr = "CREATE TABLE [Ship_F] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Number] bigint NULL, [NumP] int NULL, [NumInv] bigint NULL, [NumErs] nvarchar (50) NULL, [NumTrd] int NULL, [FrmTrd] int NULL, [ToTrd] int NULL, [DescA] nvarchar (80) NULL, [DescE] nvarchar (80) NULL, [TypeA] nvarchar (10) NULL, [TypeE] nvarchar (10) NULL, [Num] float NULL, [KgOne] float NULL, [S1] float NULL, [S2] float NULL, [S3] float NULL, [KgAll] float NULL, [First] tinyint NULL, [SNum] float NULL, [SKgOne] float NULL, [Quality] nvarchar (80) NULL, [SSize] nvarchar (80) NULL, [SolOne] float NULL, [SolAll] float NULL, [PType] nvarchar (10) NULL, [Num_G] bigint NULL, [Stock] nvarchar (50) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' [Goods] and [STard] are both ntext, so they have the same limits on comparison and
        ' sorting as [NTard] in [Print1].
        gStr = "CREATE TABLE [Ship_G] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [NumB] bigint NULL, [NumRec] nvarchar (15) NULL, [Date] date NULL, [Name] nvarchar (80) NULL, [Addr] nvarchar (120) NULL, [Phone] nvarchar (120) NULL, [SName] nvarchar (80) NULL, [SAddr] nvarchar (120) NULL, [Sum01] float NULL, [Sum02] float NULL, [Sum03] float NULL, [Sum04] float NULL, [Sum05] float NULL, [Sum06] float NULL, [Sum07] float NULL, [Sum08] float NULL, [Sum09] float NULL, [Sum10] float NULL, [NumTard] int NULL, [KgAll] float NULL, [Goods] ntext NULL, [STard] ntext NULL, [Note] nvarchar (255) NULL, [UserName] nvarchar (50) NULL, [LastDate] date NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' This [Temp] is created through GSQLConnection. Get_TableName below reads a [Temp] table
        ' through dbTemp instead.
        gStr = "CREATE TABLE [Temp] ([Id] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [Number] bigint NULL, [Total1] nvarchar (255) NULL, [Total2] nvarchar (255) NULL, [Money1] nvarchar (50) NULL, [Money2] nvarchar (50) NULL, [Text01] nvarchar (255) NULL, [Text02] nvarchar (255) NULL, [Text03] nvarchar (255) NULL, [Text04] nvarchar (255) NULL, [Text05] nvarchar (255) NULL, [Text06] nvarchar (255) NULL, [Text07] nvarchar (255) NULL, [Text08] nvarchar (255) NULL, [Text09] nvarchar (255) NULL, [Text10] nvarchar (255) NULL)"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' The statement stops before its closing parenthesis so the loop below can append more
        ' columns.
        gStr = "CREATE TABLE [Users] ([Number] bigint Primary Key NOT NULL IDENTITY (1, 1) NOT FOR REPLICATION, [UserName] nvarchar (50) NULL, [PassWord] nvarchar (50) NULL, [Net] bit NOT NULL, [Code] bit NOT NULL"
        ' The loop adds 169 columns, so [Users] ends with 174 columns: 5 fixed and 169 numbered.
        ' Each numbered column is bit NOT NULL without a default, so an insert must set all of
        ' them.
        For A = 1 To 169
            ' Str puts a leading space before a positive number and Trim removes it. For A = 7,
            ' Str gives " 7", Trim gives "7", and ", [7] bit NOT NULL" is appended. The brackets
            ' are needed because a name made only of digits is not a valid bare identifier.
            gStr += ", [" & Trim(Str(A)) & "] bit NOT NULL"
        Next
        ' This closes the column list. Without it the whole CREATE is rejected, and under
        ' resume-next that failure is skipped without notice.
        gStr += ")"
        ' The finished statement runs as a single CREATE, so [Users] is either created with all
        ' 174 columns or not created at all.
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()

        ' The views come after the tables because each one names columns of tables created above;
        ' if a table was not created, its view fails and is skipped too. ACC_D_E is an inner join,
        ' so ACC_D rows with no ACC_E row drop out, and an ACC_D row matched by n rows appears n
        ' times. [Amount] is Maden + Daen for each row: Maden 100 and Daen 0 give 100, and a NULL
        ' in either gives NULL.
        gStr = "CREATE VIEW ACC_D_E ([Number], [Date], [NumB], [NumRec], [NumInv], [Code], [NoInv], [Maden], [Daen], [Betwen], [Money], [RMoney], [SolM], [NumCodeD], [CodeD], [NameD], [Note], [Abeer], [SP], [Audit], [Send], [SSend], [UserName], [LastDate], [E_Number], [Num], [E_Money], [E_RMoney], [E_SolM], [NumCode], [E_Code], [Name], [E_Maden], [E_Daen], [E_Note], [E_Abeer], [E_Date], [Amount]) AS SELECT ACC_D.Number, ACC_D.Date, ACC_D.NumB, ACC_D.NumRec, ACC_D.NumInv, ACC_D.Code, ACC_D.NoInv, ACC_D.Maden, ACC_D.Daen, ACC_D.Betwen, ACC_D.Money, ACC_D.RMoney, ACC_D.SolM, ACC_D.NumCodeD, ACC_D.CodeD, ACC_D.NameD, ACC_D.Note, ACC_D.Abeer, ACC_D.SP, ACC_D.Audit, ACC_D.Send, ACC_D.SSend, ACC_D.UserName, ACC_D.LastDate, ACC_E.Number, ACC_E.Num, ACC_E.Money, ACC_E.RMoney, ACC_E.SolM, ACC_E.NumCode, ACC_E.Code, ACC_E.Name, ACC_E.Maden, ACC_E.Daen, ACC_E.Note, ACC_E.Abeer, ACC_E.Date, (ACC_D.Maden + ACC_D.Daen) FROM ACC_D INNER JOIN ACC_E ON ACC_D.Number = ACC_E.Number"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' Items1.[Number], the identity, is joined to Items2.[Number], and Items1 rows with no
        ' match are left out. Items2 columns whose names clash with Items1 come out as Number2,
        ' Code2 and Price2.
        gStr = "CREATE VIEW Items1_2 ([Number], [Code], [Desc], [DescE], [Price], [Number2], [Num], [Code2], [Item], [ItemE], [Price2], [Type]) AS SELECT Items1.Number, Items1.Code, Items1.[Desc], Items1.DescE, Items1.Price, Items2.Number, Items2.Num, Items2.Code, Items2.Item, Items2.ItemE, Items2.Price, Items2.Type FROM Items1 INNER JOIN Items2 ON Items1.Number = Items2.Number"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' Both sides join on their nullable [Number] columns rather than on Items2.[Id], so every
        ' Items2 row pairs with every Items3 row that has the same Number. Three Items2 rows and
        ' two Items3 rows with Number 5 give six view rows, and NULL Numbers never match.
        gStr = "CREATE VIEW Items2_3 ([Number], [Num], [Code], [Item], [ItemE], [Price], [Type], [Number3], [Num3], [City], [Price3], [Type3]) AS SELECT Items2.Number, Items2.Num, Items2.Code, Items2.Item, Items2.ItemE, Items2.Price, Items2.Type, Items3.Number, Items3.Num, Items3.City, Items3.Price, Items3.Type FROM Items2 INNER JOIN Items3 ON Items2.Number = Items3.Number"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
        ' Only rows of [Ship_E] with a non-zero FromTard appear. A row with FromTard 0 is filtered
        ' out, and so is one with FromTard NULL, because NULL <> 0 is not true. Ship_F columns
        ' that clash with Ship_E names (Number, NumInv, NumErs, KgAll, Num_G) are shown with an F_
        ' prefix.
        gStr = "CREATE VIEW Ship_E_F ([Number], [NumB], [NumRec], [NumInv], [Num_G], [Code], [Date], [City], [NumErs], [FCode], [FNameA], [FAddrA], [FNameE], [FAddrE], [FPhone], [TCode], [TNameA], [TAddrA], [TNameE], [TAddrE], [TPhone], [OCode], [ONameA], [OAddrA], [ONameE], [OAddrE], [OPhone], [Money1], [RMoney1], [SolM1], [Money2], [RMoney2], [SolM2], [NumTard], [FromTard], [ToTard], [KgAll], [KgS], [KgO], [SolKg], [Sum01], [Sum02], [Sum03], [Sum04], [Sum05], [Sum06], [Sum07], [Sum08], [Sum09], [Sum10], [Text01], [Text02], [Text03], [Text04], [Text05], [Goods], [NumCode1], [Code1], [Name1], [NumCode2], [Code2], [Name2], [NumCode3], [Code3], [Name3], [Note], [Locked], [UserName], [LastDate], [F_Number], [NumP], [F_NumInv], [F_NumErs], [NumTrd], [FrmTrd], [ToTrd], [DescA], [DescE], [TypeA], [TypeE], [Num], [KgOne], [S1], [S2], [S3], [F_KgAll], [First], [SNum], [SKgOne], [Quality], [SSize], [SolOne], [SolAll], [PType], [F_Num_G], [Stock]) AS SELECT Ship_E.Number, Ship_E.NumB, Ship_E.NumRec, Ship_E.NumInv, Ship_E.Num_G, Ship_E.Code, Ship_E.Date, Ship_E.City, Ship_E.NumErs, Ship_E.FCode, Ship_E.FNameA, Ship_E.FAddrA, Ship_E.FNameE, Ship_E.FAddrE, Ship_E.FPhone, Ship_E.TCode, Ship_E.TNameA, Ship_E.TAddrA, Ship_E.TNameE, Ship_E.TAddrE, Ship_E.TPhone, Ship_E.OCode, Ship_E.ONameA, Ship_E.OAddrA, Ship_E.ONameE, Ship_E.OAddrE, Ship_E.OPhone, Ship_E.Money1, Ship_E.RMoney1, Ship_E.SolM1, Ship_E.Money2, Ship_E.RMoney2, Ship_E.SolM2, Ship_E.NumTard, Ship_E.FromTard, Ship_E.ToTard, Ship_E.KgAll, Ship_E.KgS, Ship_E.KgO, Ship_E.SolKg, Ship_E.Sum01, Ship_E.Sum02, Ship_E.Sum03, Ship_E.Sum04, Ship_E.Sum05, Ship_E.Sum06, Ship_E.Sum07, Ship_E.Sum08, Ship_E.Sum09, Ship_E.Sum10, Ship_E.Text01, Ship_E.Text02, Ship_E.Text03, Ship_E.Text04, Ship_E.Text05, Ship_E.Goods, Ship_E.NumCode1, Ship_E.Code1, Ship_E.Name1, Ship_E.NumCode2, Ship_E.Code2, Ship_E.Name2, Ship_E.NumCode3, Ship_E.Code3, Ship_E.Name3, Ship_E.Note, Ship_E.Locked, Ship_E.UserName, Ship_E.LastDate, Ship_F.Number, Ship_F.NumP, Ship_F.NumInv, Ship_F.NumErs, Ship_F.NumTrd, Ship_F.FrmTrd, Ship_F.ToTrd, Ship_F.DescA, Ship_F.DescE, Ship_F.TypeA, Ship_F.TypeE, Ship_F.Num, Ship_F.KgOne, Ship_F.S1, Ship_F.S2, Ship_F.S3, Ship_F.KgAll, Ship_F.First, Ship_F.SNum, Ship_F.SKgOne, Ship_F.Quality, Ship_F.SSize, Ship_F.SolOne, Ship_F.SolAll, Ship_F.PType, Ship_F.Num_G, Ship_F.Stock FROM Ship_E INNER JOIN Ship_F ON Ship_E.Number = Ship_F.Number WHERE Ship_E.FromTard <> 0"
        GSQLCmd = New SqlClient.SqlCommand(gStr, GSQLConnection)
        GSQLCmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Creates one scratch table through dbTemp in one of five fixed layouts, chosen by A. Every
    ''' layout starts with a nullable int [Number] and has no primary key or identity, so the table
    ''' accepts both duplicate and NULL numbers. A value of A outside 1 to 5 matches no Case, and
    ''' nothing is created.
    ''' </summary>
    Sub Create_Tables(ByVal TableName As String, ByVal A As Byte)
        ' Under resume-next, a name that already exists leaves the old table with its old columns
        ' in place, and the procedure returns with no sign of failure.
        On Error Resume Next

        ' Doubling each ] keeps the whole name inside the brackets. "Tmp]X" becomes "Tmp]]X", so
        ' the statement names [Tmp]]X], which is a table called Tmp]X. Because TableName is ByVal,
        ' the caller's string is not changed.
        TableName = Replace(TableName, "]", "]]")

        Select Case A
            ' Layout 1 is the only one with per-row fields for record and invoice numbers, [Date],
            ' and [Rased] with its [SRased] text. Its [Date] is smalldatetime, which has minute
            ' precision and a narrower range than the date columns of the main tables.
            Case 1
                gStr = "CREATE TABLE [" & TableName & "] " & _
                "([Number] int NULL, " & _
                "[NumRec] int NULL, " & _
                "[NumInv] int NULL, " & _
                "[RecInv] nvarchar (15) NULL, " & _
                "[NoInv] nvarchar (30) NULL, " & _
                "[Code] tinyint NULL, " & _
                "[Date] smalldatetime NULL, " & _
                "[Maden] float NULL, " & _
                "[Daen] float NULL, " & _
                "[Rased] float NULL, " & _
                "[SRased] nvarchar (6) NULL, " & _
                "[Money] nvarchar (25) NULL, " & _
                "[RMoney] nvarchar (10) NULL, " & _
                "[SolM] float NULL, " & _
                "[NumCodeA] int NULL, " & _
                "[CodeA] nvarchar (9) NULL, " & _
                "[NameA] nvarchar (50) NULL, " & _
                "[NoteA] nvarchar (255) NULL, " & _
                "[SSend] nvarchar (8) NULL)"

                ' dbTemp.Execute sends the statement on that connection. Its result is not
                ' checked, and any error is hidden by the resume-next above.
                dbTemp.Execute(gStr)
            ' Layout 2 is the base list: Number, Code, Name, CodeR, NoName, Maden, Daen, RMaden,
            ' RDaen and the Money/RMoney/SolM trio. Layouts 3, 4 and 5 are this list with columns
            ' added. Because [NoName] is bit NOT NULL with no default, every insert into any of
            ' these layouts must supply it.
            Case 2
                gStr = "CREATE TABLE [" & TableName & "] " & _
                "([Number] int NULL, " & _
                "[Code] nvarchar (9) NULL, " & _
                "[Name] nvarchar (50) NULL, " & _
                "[CodeR] nvarchar (9) NULL, " & _
                "[NoName] bit NOT NULL, " & _
                "[Maden] float NULL, " & _
                "[Daen] float NULL, " & _
                "[RMaden] float NULL, " & _
                "[RDaen] float NULL, " & _
                "[Money] nvarchar (25) NULL, " & _
                "[RMoney] nvarchar (10) NULL, " & _
                "[SolM] float NULL)"
                dbTemp.Execute(gStr)
            ' Layout 3 adds only [NameKh], nvarchar (20) as in [ACC_A], placed after [CodeR].
            Case 3
                gStr = "CREATE TABLE [" & TableName & "] " & _
                "([Number] int NULL, " & _
                "[Code] nvarchar (9) NULL, " & _
                "[Name] nvarchar (50) NULL, " & _
                "[CodeR] nvarchar (9) NULL, " & _
                "[NameKh] nvarchar (20) NULL, " & _
                "[NoName] bit NOT NULL, " & _
                "[Maden] float NULL, " & _
                "[Daen] float NULL, " & _
                "[RMaden] float NULL, " & _
                "[RDaen] float NULL, " & _
                "[Money] nvarchar (25) NULL, " & _
                "[RMoney] nvarchar (10) NULL, " & _
                "[SolM] float NULL)"
                dbTemp.Execute(gStr)
            ' Layout 4 repeats Maden, Daen, RMaden and RDaen for suffixes 1 to 12, which makes 48
            ' numbered float columns. With the 5 leading columns, the 4 unnumbered float columns
            ' and the 3 money columns, the table has 60 columns.
            Case 4
                gStr = "CREATE TABLE [" & TableName & "] " & _
                "([Number] int NULL, " & _
                "[Code] nvarchar (9) NULL, " & _
                "[Name] nvarchar (50) NULL, " & _
                "[CodeR] nvarchar (9) NULL, " & _
                "[NoName] bit NOT NULL, " & _
                "[Maden] float NULL, " & _
                "[Daen] float NULL, " & _
                "[RMaden] float NULL, " & _
                "[RDaen] float NULL, " & _
                "[Maden1] float NULL, " & _
                "[Daen1] float NULL, " & _
                "[RMaden1] float NULL, " & _
                "[RDaen1] float NULL, " & _
                "[Maden2] float NULL, " & _
                "[Daen2] float NULL, " & _
                "[RMaden2] float NULL, " & _
                "[RDaen2] float NULL, " & _
                "[Maden3] float NULL, " & _
                "[Daen3] float NULL, " & _
                "[RMaden3] float NULL, " & _
                "[RDaen3] float NULL, " & _
                "[Maden4] float NULL, " & _
                "[Daen4] float NULL, " & _
                "[RMaden4] float NULL, " & _
                "[RDaen4] float NULL, " & _
                "[Maden5] float NULL, " & _
                "[Daen5] float NULL, " & _
                "[RMaden5] float NULL, " & _
                "[RDaen5] float NULL, " & _
                "[Maden6] float NULL, " & _
                "[Daen6] float NULL, " & _
                "[RMaden6] float NULL, " & _
                "[RDaen6] float NULL, " & _
                "[Maden7] float NULL, " & _
                "[Daen7] float NULL, " & _
                "[RMaden7] float NULL, " & _
                "[RDaen7] float NULL, " & _
                "[Maden8] float NULL, " & _
                "[Daen8] float NULL, " & _
                "[RMaden8] float NULL, " & _
                "[RDaen8] float NULL, " & _
                "[Maden9] float NULL, " & _
                "[Daen9] float NULL, " & _
                "[RMaden9] float NULL, " & _
                "[RDaen9] float NULL, " & _
                "[Maden10] float NULL, " & _
                "[Daen10] float NULL, " & _
                "[RMaden10] float NULL, " & _
                "[RDaen10] float NULL, " & _
                "[Maden11] float NULL, " & _
                "[Daen11] float NULL, " & _
                "[RMaden11] float NULL, " & _
                "[RDaen11] float NULL, " & _
                "[Maden12] float NULL, " & _
                "[Daen12] float NULL, " & _
                "[RMaden12] float NULL, " & _
                "[RDaen12] float NULL, " & _
                "[Money] nvarchar (25) NULL, " & _
                "[RMoney] nvarchar (10) NULL, " & _
                "[SolM] float NULL)"

                dbTemp.Execute(gStr)
            ' Layout 5 is layout 2 with an int [Moving] added at the end.
            Case 5
                gStr = "CREATE TABLE [" & TableName & "] " & _
                "([Number] int NULL, " & _
                "[Code] nvarchar (9) NULL, " & _
                "[Name] nvarchar (50) NULL, " & _
                "[CodeR] nvarchar (9) NULL, " & _
                "[NoName] bit NOT NULL, " & _
                "[Maden] float NULL, " & _
                "[Daen] float NULL, " & _
                "[RMaden] float NULL, " & _
                "[RDaen] float NULL, " & _
                "[Money] nvarchar (25) NULL, " & _
                "[RMoney] nvarchar (10) NULL, " & _
                "[SolM] float NULL, " & _
                "[Moving] int NULL)"
                dbTemp.Execute(gStr)
        End Select

    End Sub

    ''' <summary>
    ''' Appends one blank row to [Temp] through dbTemp and returns that row's [Number] as a string.
    ''' Every call adds a row, so repeated calls keep growing the table. Nothing here sets [Number],
    ''' so the result depends on the database filling it in when the row is saved.
    ''' </summary>
    Function Get_TableName() As String
        ' If any step fails, execution carries on and the function returns Nothing, the default
        ' for a String function whose name was never assigned. A NULL [Number] fails the
        ' conversion to String and ends the same way.
        On Error Resume Next

        ' The new recordset is passed to Open_Rec with dbTemp and the query on the next line.
        Dim dbRec As New ADODB.Recordset

        ' The query covers the whole [Temp] table. The recordset must be open in an updatable
        ' mode, or AddNew fails and the function returns Nothing.
        Open_Rec(dbTemp, dbRec, "Select * From [Temp]")

        ' AddNew starts an empty row and Update saves it at once with no field values set, so the
        ' database decides the value of every column, including [Number].
        dbRec.AddNew()
        dbRec.Update()
        ' MoveLast goes to the last record, and the value read is correct only if the newly saved
        ' row sorts last in this recordset.
        dbRec.MoveLast()

        ' The field value is converted to String on assignment, so a Number of 42 returns "42".
        Get_TableName = dbRec.Fields("Number").Value

        ' Closing releases the recordset, and the row added above stays in [Temp].
        dbRec.Close()
    End Function

End Module
