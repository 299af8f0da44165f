-- Data.dat (also opened as DATA.DAT): template of a new company database. The build runs
-- Backup.sql (the schema) and then this file. FrmNew copies the whole file for a new .DAT
-- database, or reads ACC_A, ACC_Y, the first Constants row and List from it for a new SQL
-- Server database, so those tables and Users carry the starter rows; every other table,
-- ACC_D (the trial limit counts its rows) and ACC_E included, stays empty.
-- Dates are text 'yyyy-MM-dd HH:mm:ss'; bits are 1/0.

-- Users row 1 = the owner: Code (owner flag) and every right [1]..[169] on; Net 0 (Open_Net
-- waits while it is 1). FrmNew writes the owner's name and password into row 1.
INSERT INTO [Users] (
    [Number], [UserName], [PassWord], [Net], [Code], [1], [2], [3], [4], [5], [6], [7], [8], [9],
    [10], [11], [12], [13], [14], [15], [16], [17], [18], [19], [20], [21], [22], [23], [24], [25],
    [26], [27], [28], [29], [30], [31], [32], [33], [34], [35], [36], [37], [38], [39], [40], [41],
    [42], [43], [44], [45], [46], [47], [48], [49], [50], [51], [52], [53], [54], [55], [56], [57],
    [58], [59], [60], [61], [62], [63], [64], [65], [66], [67], [68], [69], [70], [71], [72], [73],
    [74], [75], [76], [77], [78], [79], [80], [81], [82], [83], [84], [85], [86], [87], [88], [89],
    [90], [91], [92], [93], [94], [95], [96], [97], [98], [99], [100], [101], [102], [103], [104],
    [105], [106], [107], [108], [109], [110], [111], [112], [113], [114], [115], [116], [117],
    [118], [119], [120], [121], [122], [123], [124], [125], [126], [127], [128], [129], [130],
    [131], [132], [133], [134], [135], [136], [137], [138], [139], [140], [141], [142], [143],
    [144], [145], [146], [147], [148], [149], [150], [151], [152], [153], [154], [155], [156],
    [157], [158], [159], [160], [161], [162], [163], [164], [165], [166], [167], [168], [169])
VALUES (
    1, '', '', 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1);
-- Currency named by Constants.Money/Money1..3 and every ACC_A row.
INSERT INTO [ACC_Y] ([Number], [Money], [RMoney], [PMoney], [SolM], [SolN], [SolO], [UserName], [LastDate])
    VALUES (1, 'دولار', '$', 'سنت', 1, 1, 100, '', '2024-01-01 00:00:00');
-- Chart of accounts: the four accounts Constants names (Code1 cash box 11, Code2 profit and
-- loss 31, Code3 transfers 21, Code4 consignments 41) under their main accounts. A new child
-- code is the highest sibling code + 1 (Module2.Read_SCode), so codes are numeric text.
-- Mos = level, NoName 1 = main account (no postings). Balances 0, texts '' (copied unquoted
-- or read without NULL checks).
INSERT INTO [ACC_A] (
    [Number], [Code], [Name], [CodeR], [NameR], [Mos], [NoName], [SNoName], [NameKh], [Maden],
    [Daen], [Sol], [Bak], [Rased], [SRased], [Money], [RMoney], [Kind], [KindR], [Date], [Note],
    [Nationality], [Phone1], [Phone2], [Phone3], [Fax], [Identity], [EMail], [Web], [Addr1],
    [Addr2], [Addr3], [Addr4], [Addr5], [Addr6], [SP], [Select], [UserName], [LastDate])
VALUES
    (1, '1', 'الموجودات', '', '', 1, 1, 'رئيسي', 'الميزانية', 0, 0, 0, 0, 0, '', 'دولار', '$', 'بلا', '', '2024-01-01 00:00:00',
     '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', 0, '', '', '2024-01-01 00:00:00'),
    (2, '11', 'الصندوق', '1', 'الموجودات', 2, 0, 'فرعي', 'الميزانية', 0, 0, 0, 0, 0, '', 'دولار', '$', 'بلا', '', '2024-01-01 00:00:00',
     '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', 0, '', '', '2024-01-01 00:00:00'),
    (3, '2', 'المطاليب', '', '', 1, 1, 'رئيسي', 'الميزانية', 0, 0, 0, 0, 0, '', 'دولار', '$', 'بلا', '', '2024-01-01 00:00:00',
     '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', 0, '', '', '2024-01-01 00:00:00'),
    (4, '21', 'الحوالات', '2', 'المطاليب', 2, 0, 'فرعي', 'الميزانية', 0, 0, 0, 0, 0, '', 'دولار', '$', 'بلا', '', '2024-01-01 00:00:00',
     '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', 0, '', '', '2024-01-01 00:00:00'),
    (5, '3', 'حقوق الملكية', '', '', 1, 1, 'رئيسي', 'الميزانية', 0, 0, 0, 0, 0, '', 'دولار', '$', 'بلا', '', '2024-01-01 00:00:00',
     '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', 0, '', '', '2024-01-01 00:00:00'),
    (6, '31', 'الأرباح والخسائر', '3', 'حقوق الملكية', 2, 0, 'فرعي', 'الميزانية', 0, 0, 0, 0, 0, '', 'دولار', '$', 'بلا', '', '2024-01-01 00:00:00',
     '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', 0, '', '', '2024-01-01 00:00:00'),
    (7, '4', 'الإيرادات', '', '', 1, 1, 'رئيسي', 'الأرباح والخسائر', 0, 0, 0, 0, 0, '', 'دولار', '$', 'بلا', '', '2024-01-01 00:00:00',
     '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', 0, '', '', '2024-01-01 00:00:00'),
    (8, '41', 'الإرساليات', '4', 'الإيرادات', 2, 0, 'فرعي', 'الأرباح والخسائر', 0, 0, 0, 0, 0, '', 'دولار', '$', 'بلا', '', '2024-01-01 00:00:00',
     '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', 0, '', '', '2024-01-01 00:00:00');
-- Default destination city (Constants.City).
INSERT INTO [ACC_W] ([Number], [City], [RCity], [Money], [RMoney], [SolM], [Stage1], [Stage2], [Stage3], [Stage4], [Stage5], [UserName], [LastDate])
    VALUES (1, 'دبي', 'DXB', 'دولار', '$', 1, '', '', '', '', '', '', '2024-01-01 00:00:00');
-- Settings of user 1 (Read_Constants reads the row whose Number = the user's Number).
-- UserName = STitle marks the database as this program's (GeneralConnection). Check0/1/3 ask
-- before New/Delete/Close, Check19/20 show specification and price fields, Check28 prints the
-- report header; the rest are off. NumCode1..4 = ACC_A.Number of Code1..4. No NULL column.
INSERT INTO [Constants] (
    [Number], [Check0], [Check1], [Check2], [Check3], [Check4], [Check5], [Check6], [Check7],
    [Check8], [Check9], [Check10], [Check11], [Check12], [Check13], [Check14], [Check15],
    [Check16], [Check17], [Check18], [Check19], [Check20], [Check21], [Check22], [Check23],
    [Check24], [Check25], [Check26], [Check27], [Check28], [Check29], [Check30], [Check31],
    [Check32], [Check33], [Check34], [Check35], [Check36], [Check37], [Check38], [Check39],
    [Money], [Money1], [RMoney1], [SolM1], [Money2], [RMoney2], [SolM2], [Money3], [RMoney3],
    [SolM3], [City], [Code1], [Name1], [Code2], [Name2], [Code3], [Name3], [Code4], [Name4],
    [NumCode1], [NumCode2], [NumCode3], [NumCode4], [UserName], [Title1], [Title2], [Title3],
    [Digits], [DataBase])
VALUES (
    1, 1, 1, 0, 1, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 1, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0,
    0, 0, 0, 0, 0, 0, 0, 0, 0, 'دولار', 'دولار', '$', 1, 'دولار', '$', 1, 'دولار', '$', 1, 'دبي',
    '11', 'الصندوق', '31', 'الأرباح والخسائر', '21', 'الحوالات', '41', 'الإرساليات', 2, 6, 4, 8,
    'AL FENRITEC.NET FOR CARGO', '', '', '', 2, '');
-- List: the fields of each grid (Read_Records, FrmFilter, FrmFixed), in Serial_Number order.
-- Field_Caption1 = caption in the filter list, Field_Caption2 = grid header, Field_Width in
-- pixels (0 hidden; 1 = fill, for the positional grids 3, 4, 6, 8), Field_Type N number, D date,
-- B yes/no, T text. Def_* (FrmFixed "restore") = the same values, set at the end.
-- 1: chart of accounts, ACC_A (FrmAA1; FrmAL1, FrmFilter). Code first, Select last (read by position)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (1, 1, 'Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (1, 2, 'Name', 'إسم الحساب', 'إسم الحساب', 220, 'T'),
    (1, 3, 'SNoName', 'نوع الحساب', 'نوعه', 55, 'T'),
    (1, 4, 'NameKh', 'الحساب الختامي', 'الحساب الختامي', 110, 'T'),
    (1, 5, 'Rased', 'الرصيد', 'الرصيد', 100, 'N'),
    (1, 6, 'RMoney', 'رمز العملة', 'العملة', 45, 'T'),
    (1, 7, 'Srased', 'نوع الرصيد', 'نوعه', 40, 'T'),
    (1, 8, 'Money', 'العملة المعتمدة', 'العملة المعتمدة', 0, 'T'),
    (1, 9, 'Kind', 'يرحل إلى قائمة', 'يرحل إلى قائمة', 110, 'T'),
    (1, 10, 'KindR', 'الرصيد الخاص', 'الرصيد الخاص', 150, 'T'),
    (1, 11, 'Date', 'تاريخ آخر مطابقة', 'تاريخ آخر مطابقة', 90, 'D'),
    (1, 12, 'Select', 'الحسابات المحددة', '#', 20, 'T');
-- 2: customers, ACC_B (FrmBA4; FrmBL4)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (2, 1, 'Code', 'رمز الزبون', 'رمز الزبون', 75, 'T'),
    (2, 2, 'NameA', 'إسم الزبون', 'إسم الزبون', 220, 'T'),
    (2, 3, 'SNoName', 'نوع الزبون', 'نوع الزبون', 55, 'T'),
    (2, 4, 'Phone1', 'رقم الهاتف', 'رقم الهاتف', 110, 'T'),
    (2, 5, 'Phone2', 'رقم الجوال', 'رقم الجوال', 110, 'T'),
    (2, 6, 'Phone3', 'رقم الفاكس', 'رقم الفاكس', 110, 'T'),
    (2, 7, 'AddrA', 'العنوان', 'العنوان', 200, 'T'),
    (2, 8, 'Note', 'ملاحظات', 'ملاحظات', 150, 'T');
-- 3: consignment lines, Arabic (FrmBN2: 12 grid columns by position)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (3, 1, 'SolAll', 'السعر الإجمالي', 'السعر الإجمالي', 90, 'N'),
    (3, 2, 'DescA', 'نوع البضاعة', 'نوع البضاعة', 1, 'T'),
    (3, 3, 'Quality', 'المواصفات', 'المواصفات', 100, 'T'),
    (3, 4, 'SSize', 'القياس', 'القياس', 80, 'T'),
    (3, 5, 'Num', 'الكمية', 'الكمية', 70, 'N'),
    (3, 6, 'TypeA', 'الوحدة', 'الوحدة', 60, 'T'),
    (3, 7, 'KgAll', 'الوزن القائم', 'الوزن القائم', 80, 'N'),
    (3, 8, 'KgS', 'الوزن الصافي', 'الوزن الصافي', 80, 'N'),
    (3, 9, 'SolOne', 'السعر الإفرادي', 'السعر الإفرادي', 80, 'N'),
    (3, 10, 'NumTrd', 'عدد الطرود', 'عدد الطرود', 70, 'N'),
    (3, 11, 'Lines', 'البند الجمركي', 'البند الجمركي', 80, 'T'),
    (3, 12, 'Gomrok', 'إسم المنتج', 'إسم المنتج', 150, 'T');
-- 4: consignment lines, English (FrmBN2 when Is_Eng)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (4, 1, 'SolAll', 'السعر الإجمالي', 'Total Price', 90, 'N'),
    (4, 2, 'DescE', 'نوع البضاعة', 'Description', 1, 'T'),
    (4, 3, 'Quality', 'المواصفات', 'Specification', 100, 'T'),
    (4, 4, 'SSize', 'القياس', 'Size', 80, 'T'),
    (4, 5, 'Num', 'الكمية', 'Quantity', 70, 'N'),
    (4, 6, 'TypeE', 'الوحدة', 'Unit', 60, 'T'),
    (4, 7, 'KgAll', 'الوزن القائم', 'Gross Weight', 80, 'N'),
    (4, 8, 'KgS', 'الوزن الصافي', 'Net Weight', 80, 'N'),
    (4, 9, 'SolOne', 'السعر الإفرادي', 'Unit Price', 80, 'N'),
    (4, 10, 'NumTrd', 'عدد الطرود', 'Packages', 70, 'N'),
    (4, 11, 'Lines', 'البند الجمركي', 'H.S. Code', 80, 'T'),
    (4, 12, 'Gomrok', 'إسم المنتج', 'Product Name', 150, 'T');
-- 5: consignments, Ship_A (FrmBA2)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (5, 1, 'NumErs', 'رقم الإرسالية', 'رقم الإرسالية', 90, 'T'),
    (5, 2, 'Date', 'تاريخ التحرير', 'التاريخ', 80, 'D'),
    (5, 3, 'Customer', 'إسم الزبون', 'إسم الزبون', 180, 'T'),
    (5, 4, 'City', 'البلد المقصد', 'البلد المقصد', 90, 'T'),
    (5, 5, 'Text10', 'طريقة الشحن', 'طريقة الشحن', 70, 'T'),
    (5, 6, 'FNameA', 'إسم المصدر', 'المصدر', 150, 'T'),
    (5, 7, 'TNameA', 'المستورد', 'المستورد', 150, 'T'),
    (5, 8, 'Money', 'العملة المعتمدة', 'العملة', 60, 'T'),
    (5, 9, 'NumTard', 'عدد الطرود', 'عدد الطرود', 70, 'N'),
    (5, 10, 'KgAll', 'الوزن القائم', 'الوزن القائم', 80, 'N'),
    (5, 11, 'KgNet', 'الوزن الصافي', 'الوزن الصافي', 80, 'N'),
    (5, 12, 'SolAll', 'السعر الإجمالي', 'السعر الإجمالي', 90, 'N'),
    (5, 13, 'Name1', 'حساب الرحلة', 'حساب الرحلة', 120, 'T'),
    (5, 14, 'Note1', 'ملاحظات', 'ملاحظات', 150, 'T'),
    (5, 15, 'Locked', 'إرسالية مرحلة', 'مرحلة', 40, 'T');
-- 6: journal voucher lines (FrmQN1: 9 grid columns by position)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (6, 1, 'Maden', 'مدين', 'مدين', 90, 'N'),
    (6, 2, 'Daen', 'دائن', 'دائن', 90, 'N'),
    (6, 3, 'Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (6, 4, 'Name', 'إسم الحساب', 'إسم الحساب', 200, 'T'),
    (6, 5, 'Note', 'البيان', 'البيان', 1, 'T'),
    (6, 6, 'Money', 'إسم العملة', 'إسم العملة', 80, 'T'),
    (6, 7, 'SolM', 'سعر التعادل', 'سعر التعادل', 70, 'N'),
    (6, 8, 'RMoney', 'رمز العملة', 'رمز العملة', 60, 'T'),
    (6, 9, 'Date', 'التاريخ', 'التاريخ', 80, 'D');
-- 7: packing lists, Ship_E (FrmBA1)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (7, 1, 'NumB', 'رقم البيان', 'رقم البيان', 70, 'N'),
    (7, 2, 'Date', 'تاريخ التحرير', 'التاريخ', 80, 'D'),
    (7, 3, 'City', 'البلد المقصد', 'البلد المقصد', 90, 'T'),
    (7, 4, 'NumErs', 'رقم الإرسالية', 'رقم الإرسالية', 90, 'T'),
    (7, 5, 'FromTard', 'من الطرد', 'من طرد', 60, 'N'),
    (7, 6, 'ToTard', 'إلى الطرد', 'إلى طرد', 60, 'N'),
    (7, 7, 'FNameA', 'إسم المرسل', 'المرسل', 150, 'T'),
    (7, 8, 'TNameA', 'المرسل إليه', 'المرسل إليه', 150, 'T'),
    (7, 9, 'NumTard', 'عدد الطرود', 'عدد الطرود', 70, 'N'),
    (7, 10, 'KgAll', 'الوزن القائم', 'الوزن القائم', 80, 'N'),
    (7, 11, 'Sum01', 'أجور الشحن', 'أجور الشحن', 80, 'N'),
    (7, 12, 'Text02', 'تحويل الحوالة', 'تحويل', 40, 'T'),
    (7, 13, 'Text03', 'تسديد الحوالة', 'تسديد', 40, 'T'),
    (7, 14, 'Locked', 'بيان مرحل', 'مرحل', 40, 'T');
-- 8: daily cash voucher lines (FrmQN2: 9 grid columns by position)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (8, 1, 'Daen', 'المقبوض', 'المقبوض', 90, 'N'),
    (8, 2, 'Maden', 'المدفوع', 'المدفوع', 90, 'N'),
    (8, 3, 'Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (8, 4, 'Name', 'إسم الحساب', 'إسم الحساب', 200, 'T'),
    (8, 5, 'Note', 'البيان', 'البيان', 1, 'T'),
    (8, 6, 'Money', 'إسم العملة', 'إسم العملة', 80, 'T'),
    (8, 7, 'SolM', 'سعر التعادل', 'سعر التعادل', 70, 'N'),
    (8, 8, 'RMoney', 'رمز العملة', 'رمز العملة', 60, 'T'),
    (8, 9, 'Date', 'التاريخ', 'التاريخ', 80, 'D');
-- 9: receipts, ACC_D_E (FrmQA3)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (9, 1, 'Date', 'تاريخ الإيصال', 'التاريخ', 80, 'D'),
    (9, 2, 'NumB', 'رقم السند', 'رقم السند', 70, 'N'),
    (9, 3, 'NumRec', 'رقم الإيصال', 'رقم الإيصال', 80, 'T'),
    (9, 4, 'NoInv', 'نوع الإيصال', 'نوع الإيصال', 90, 'T'),
    (9, 5, 'Maden', 'المقبوض', 'المقبوض', 90, 'N'),
    (9, 6, 'Daen', 'المدفوع', 'المدفوع', 90, 'N'),
    (9, 7, 'Money', 'عملة الإيصال', 'العملة', 70, 'T'),
    (9, 8, 'CodeD', 'رمز الحساب النقدي', 'رمز النقدي', 80, 'T'),
    (9, 9, 'NameD', 'الحساب النقدي', 'الحساب النقدي', 150, 'T'),
    (9, 10, 'E_Code', 'رمز الحساب المقابل', 'رمز المقابل', 80, 'T'),
    (9, 11, 'Name', 'الحساب المقابل', 'الحساب المقابل', 150, 'T'),
    (9, 12, 'E_Note', 'ملاحظات', 'ملاحظات', 200, 'T'),
    (9, 13, 'Ssend', 'حالة الترحيل', 'الترحيل', 70, 'T'),
    (9, 14, 'Audit', 'إيصال مدقق', 'مدقق', 45, 'B');
-- 12: goods receipt notices, Ship_E (FrmBA3)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (12, 1, 'NumB', 'رقم الإشعار', 'رقم الإشعار', 70, 'N'),
    (12, 2, 'Date', 'تاريخ التحرير', 'التاريخ', 80, 'D'),
    (12, 3, 'City', 'البلد المقصد', 'البلد المقصد', 90, 'T'),
    (12, 4, 'NumErs', 'رقم الإرسالية', 'رقم الإرسالية', 90, 'T'),
    (12, 5, 'FNameA', 'إسم المرسل', 'المرسل', 150, 'T'),
    (12, 6, 'TNameA', 'المرسل إليه', 'المرسل إليه', 150, 'T'),
    (12, 7, 'TPhone', 'هاتف المرسل إليه', 'الهاتف', 100, 'T'),
    (12, 8, 'NumTard', 'عدد الطرود', 'عدد الطرود', 70, 'N'),
    (12, 9, 'KgAll', 'الوزن القائم', 'الوزن القائم', 80, 'N'),
    (12, 10, 'Goods', 'نوع البضاعة', 'نوع البضاعة', 150, 'T'),
    (12, 11, 'Sum01', 'أجور الشحن', 'أجور الشحن', 80, 'N'),
    (12, 12, 'Sum03', 'قيمة الحوالة', 'الحوالة', 80, 'N'),
    (12, 13, 'Text02', 'تحويل الحوالة', 'تحويل', 40, 'T'),
    (12, 14, 'Text03', 'تسديد الحوالة', 'تسديد', 40, 'T'),
    (12, 15, 'Locked', 'إشعار مرحل', 'مرحل', 40, 'T');
-- 13: account statement, Temp.mdb layout 1 (FrmAN2)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (13, 1, 'Date', 'التاريخ', 'التاريخ', 80, 'D'),
    (13, 2, 'NumRec', 'رقم السند', 'رقم السند', 70, 'N'),
    (13, 3, 'RecInv', 'الرقم الكيفي', 'الرقم الكيفي', 80, 'T'),
    (13, 4, 'NoInv', 'نوع السند', 'نوع السند', 90, 'T'),
    (13, 5, 'NoteA', 'البيان', 'البيان', 250, 'T'),
    (13, 6, 'Maden', 'مدين', 'مدين', 90, 'N'),
    (13, 7, 'Daen', 'دائن', 'دائن', 90, 'N'),
    (13, 8, 'Rased', 'الرصيد', 'الرصيد', 100, 'N'),
    (13, 9, 'Srased', 'نوع الرصيد', 'نوعه', 45, 'T'),
    (13, 10, 'Rmoney', 'رمز العملة', 'العملة', 50, 'T'),
    (13, 11, 'SolM', 'سعر التعادل', 'التعادل', 60, 'N'),
    (13, 12, 'SSend', 'حالة الترحيل', 'الترحيل', 60, 'T');
-- 14: trial balance, Temp.mdb layout 2/5 (FrmAN3)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (14, 1, 'Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (14, 2, 'Name', 'إسم الحساب', 'إسم الحساب', 220, 'T'),
    (14, 3, 'Maden', 'مجموع مدين', 'مجموع مدين', 90, 'N'),
    (14, 4, 'Daen', 'مجموع دائن', 'مجموع دائن', 90, 'N'),
    (14, 5, 'RMaden', 'رصيد مدين', 'رصيد مدين', 90, 'N'),
    (14, 6, 'RDaen', 'رصيد دائن', 'رصيد دائن', 90, 'N'),
    (14, 7, 'Rmoney', 'رمز العملة', 'العملة', 50, 'T'),
    (14, 8, 'SolM', 'سعر التعادل', 'التعادل', 60, 'N'),
    (14, 9, 'NoName', 'حساب رئيسي', 'رئيسي', 45, 'B');
-- 15: daily movements, ACC_D_E (FrmQA5); Smaden/Sdaen are computed (FrmFilter)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (15, 1, 'E_Date', 'التاريخ', 'التاريخ', 80, 'D'),
    (15, 2, 'NumB', 'رقم السند', 'رقم السند', 70, 'N'),
    (15, 3, 'NumRec', 'الرقم الكيفي', 'الرقم الكيفي', 80, 'T'),
    (15, 4, 'NoInv', 'نوع السند', 'نوع السند', 90, 'T'),
    (15, 5, 'E_Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (15, 6, 'Name', 'إسم الحساب', 'إسم الحساب', 180, 'T'),
    (15, 7, 'E_Maden', 'مدين', 'مدين', 90, 'N'),
    (15, 8, 'E_Daen', 'دائن', 'دائن', 90, 'N'),
    (15, 9, 'Smaden', 'مدين النقدي', 'مدين النقدي', 90, 'N'),
    (15, 10, 'Sdaen', 'دائن النقدي', 'دائن النقدي', 90, 'N'),
    (15, 11, 'E_Note', 'البيان', 'البيان', 220, 'T'),
    (15, 12, 'E_Rmoney', 'رمز العملة', 'العملة', 50, 'T'),
    (15, 13, 'Ssend', 'حالة الترحيل', 'الترحيل', 60, 'T');
-- 16: dormant / most active accounts, Temp.mdb layout 5 (FrmAN51, FrmAN52)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (16, 1, 'Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (16, 2, 'Name', 'إسم الحساب', 'إسم الحساب', 220, 'T'),
    (16, 3, 'CodeR', 'رمز الحساب الرئيسي', 'الحساب الرئيسي', 80, 'T'),
    (16, 4, 'Maden', 'مجموع مدين', 'مجموع مدين', 90, 'N'),
    (16, 5, 'Daen', 'مجموع دائن', 'مجموع دائن', 90, 'N'),
    (16, 6, 'RMaden', 'رصيد مدين', 'رصيد مدين', 90, 'N'),
    (16, 7, 'RDaen', 'رصيد دائن', 'رصيد دائن', 90, 'N'),
    (16, 8, 'Rmoney', 'رمز العملة', 'العملة', 50, 'T'),
    (16, 9, 'SolM', 'سعر التعادل', 'التعادل', 60, 'N'),
    (16, 10, 'Moving', 'عدد الحركات', 'الحركات', 60, 'N'),
    (16, 11, 'NoName', 'حساب رئيسي', 'رئيسي', 45, 'B');
-- 17: annual trial balance, Temp.mdb layout 4 (FrmAN53; columns 1-7 frozen)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (17, 1, 'Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (17, 2, 'Name', 'إسم الحساب', 'إسم الحساب', 220, 'T'),
    (17, 3, 'Maden', 'مجموع مدين', 'مجموع مدين', 90, 'N'),
    (17, 4, 'Daen', 'مجموع دائن', 'مجموع دائن', 90, 'N'),
    (17, 5, 'RMaden', 'رصيد مدين', 'رصيد مدين', 90, 'N'),
    (17, 6, 'RDaen', 'رصيد دائن', 'رصيد دائن', 90, 'N'),
    (17, 7, 'Rmoney', 'رمز العملة', 'العملة', 50, 'T'),
    (17, 8, 'Maden1', 'مدين الشهر 1', 'مدين 1', 80, 'N'),
    (17, 9, 'Daen1', 'دائن الشهر 1', 'دائن 1', 80, 'N'),
    (17, 10, 'Maden2', 'مدين الشهر 2', 'مدين 2', 80, 'N'),
    (17, 11, 'Daen2', 'دائن الشهر 2', 'دائن 2', 80, 'N'),
    (17, 12, 'Maden3', 'مدين الشهر 3', 'مدين 3', 80, 'N'),
    (17, 13, 'Daen3', 'دائن الشهر 3', 'دائن 3', 80, 'N'),
    (17, 14, 'Maden4', 'مدين الشهر 4', 'مدين 4', 80, 'N'),
    (17, 15, 'Daen4', 'دائن الشهر 4', 'دائن 4', 80, 'N'),
    (17, 16, 'Maden5', 'مدين الشهر 5', 'مدين 5', 80, 'N'),
    (17, 17, 'Daen5', 'دائن الشهر 5', 'دائن 5', 80, 'N'),
    (17, 18, 'Maden6', 'مدين الشهر 6', 'مدين 6', 80, 'N'),
    (17, 19, 'Daen6', 'دائن الشهر 6', 'دائن 6', 80, 'N'),
    (17, 20, 'Maden7', 'مدين الشهر 7', 'مدين 7', 80, 'N'),
    (17, 21, 'Daen7', 'دائن الشهر 7', 'دائن 7', 80, 'N'),
    (17, 22, 'Maden8', 'مدين الشهر 8', 'مدين 8', 80, 'N'),
    (17, 23, 'Daen8', 'دائن الشهر 8', 'دائن 8', 80, 'N'),
    (17, 24, 'Maden9', 'مدين الشهر 9', 'مدين 9', 80, 'N'),
    (17, 25, 'Daen9', 'دائن الشهر 9', 'دائن 9', 80, 'N'),
    (17, 26, 'Maden10', 'مدين الشهر 10', 'مدين 10', 80, 'N'),
    (17, 27, 'Daen10', 'دائن الشهر 10', 'دائن 10', 80, 'N'),
    (17, 28, 'Maden11', 'مدين الشهر 11', 'مدين 11', 80, 'N'),
    (17, 29, 'Daen11', 'دائن الشهر 11', 'دائن 11', 80, 'N'),
    (17, 30, 'Maden12', 'مدين الشهر 12', 'مدين 12', 80, 'N'),
    (17, 31, 'Daen12', 'دائن الشهر 12', 'دائن 12', 80, 'N');
-- 18: shipments, Ship_E_F first lines (FrmIA3)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (18, 1, 'Date', 'تاريخ التحرير', 'التاريخ', 80, 'D'),
    (18, 2, 'City', 'البلد المقصد', 'البلد المقصد', 90, 'T'),
    (18, 3, 'NumErs', 'رقم الإرسالية', 'رقم الإرسالية', 90, 'T'),
    (18, 4, 'NumB', 'رقم البيان', 'رقم البيان', 70, 'N'),
    (18, 5, 'FNameA', 'إسم المرسل', 'المرسل', 150, 'T'),
    (18, 6, 'TNameA', 'المرسل إليه', 'المرسل إليه', 150, 'T'),
    (18, 7, 'NumTard', 'عدد الطرود', 'عدد الطرود', 70, 'N'),
    (18, 8, 'KgAll', 'الوزن القائم', 'الوزن القائم', 80, 'N'),
    (18, 9, 'Goods', 'نوع البضاعة', 'البضاعة', 150, 'T'),
    (18, 10, 'DescA', 'الصنف', 'الصنف', 120, 'T'),
    (18, 11, 'TypeA', 'الوحدة', 'الوحدة', 60, 'T'),
    (18, 12, 'Text02', 'تحويل الحوالة', 'تحويل', 40, 'T'),
    (18, 13, 'Text03', 'تسديد الحوالة', 'تسديد', 40, 'T');
-- 19: parcels, Ship_E_F (FrmIA3; FrmTrd and F_Num_G are added by the form)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (19, 1, 'City', 'البلد المقصد', 'البلد المقصد', 90, 'T'),
    (19, 2, 'NumErs', 'رقم الإرسالية', 'رقم الإرسالية', 90, 'T'),
    (19, 3, 'NumP', 'رقم السطر', 'السطر', 45, 'N'),
    (19, 4, 'NumTrd', 'عدد الطرود', 'عدد الطرود', 70, 'N'),
    (19, 5, 'ToTrd', 'إلى الطرد', 'إلى طرد', 60, 'N'),
    (19, 6, 'DescA', 'نوع البضاعة', 'نوع البضاعة', 150, 'T'),
    (19, 7, 'TypeA', 'الوحدة', 'الوحدة', 60, 'T'),
    (19, 8, 'Num', 'الكمية', 'الكمية', 70, 'N'),
    (19, 9, 'KgOne', 'وزن الطرد', 'وزن الطرد', 70, 'N'),
    (19, 10, 'SKgOne', 'مجموع الوزن', 'مجموع الوزن', 80, 'N'),
    (19, 11, 'F_KgAll', 'الوزن القائم', 'الوزن القائم', 80, 'N'),
    (19, 12, 'Quality', 'المواصفات', 'المواصفات', 100, 'T'),
    (19, 13, 'SSize', 'القياس', 'القياس', 80, 'T'),
    (19, 14, 'First', 'أول سطر في الطرد', 'أول', 35, 'N');
-- 20: delivery receipts, Ship_G (FrmEA2)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (20, 1, 'Date', 'تاريخ التحرير', 'التاريخ', 80, 'D'),
    (20, 2, 'NumB', 'رقم الإيصال', 'رقم الإيصال', 70, 'N'),
    (20, 3, 'NumRec', 'رقم الإشعار', 'رقم الإشعار', 80, 'T'),
    (20, 4, 'Name', 'إسم الزبون', 'إسم الزبون', 150, 'T'),
    (20, 5, 'Addr', 'عنوان الزبون', 'العنوان', 150, 'T'),
    (20, 6, 'Phone', 'الهاتف', 'الهاتف', 100, 'T'),
    (20, 7, 'SName', 'إسم المستلم', 'المستلم', 150, 'T'),
    (20, 8, 'NumTard', 'عدد الطرود', 'عدد الطرود', 70, 'N'),
    (20, 9, 'KgAll', 'الوزن القائم', 'الوزن القائم', 80, 'N'),
    (20, 10, 'STard', 'الطرود', 'الطرود', 150, 'T'),
    (20, 11, 'Goods', 'نوع البضاعة', 'نوع البضاعة', 150, 'T'),
    (20, 12, 'Note', 'ملاحظات', 'ملاحظات', 150, 'T');
-- 21: final accounts, one currency, Temp.mdb layout 3 (FrmAN4; year closing reads columns 1, 2, 4 by position)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (21, 1, 'RMaden', 'رصيد مدين', 'رصيد مدين', 90, 'N'),
    (21, 2, 'RDaen', 'رصيد دائن', 'رصيد دائن', 90, 'N'),
    (21, 3, 'NameKh', 'الحساب الختامي', 'الحساب الختامي', 110, 'T'),
    (21, 4, 'Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (21, 5, 'Name', 'إسم الحساب', 'إسم الحساب', 220, 'T'),
    (21, 6, 'Maden', 'مجموع مدين', 'مجموع مدين', 90, 'N'),
    (21, 7, 'Daen', 'مجموع دائن', 'مجموع دائن', 90, 'N');
-- 22: final accounts, mixed currencies (FrmAN4; column 6 = Money)
INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Field_Type]) VALUES
    (22, 1, 'RMaden', 'رصيد مدين', 'رصيد مدين', 90, 'N'),
    (22, 2, 'RDaen', 'رصيد دائن', 'رصيد دائن', 90, 'N'),
    (22, 3, 'NameKh', 'الحساب الختامي', 'الحساب الختامي', 110, 'T'),
    (22, 4, 'Code', 'رمز الحساب', 'رمز الحساب', 80, 'T'),
    (22, 5, 'Name', 'إسم الحساب', 'إسم الحساب', 220, 'T'),
    (22, 6, 'Money', 'العملة', 'العملة', 80, 'T'),
    (22, 7, 'SolM', 'سعر التعادل', 'التعادل', 60, 'N'),
    (22, 8, 'Maden', 'مجموع مدين', 'مجموع مدين', 90, 'N'),
    (22, 9, 'Daen', 'مجموع دائن', 'مجموع دائن', 90, 'N');
UPDATE [List] SET [Def_Field_Caption2] = [Field_Caption2], [Def_Field_Width] = [Field_Width];
