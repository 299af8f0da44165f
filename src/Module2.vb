' Looks up next sequence numbers, default values and dropdown contents for the accounting and
' shipment forms. Each query goes through a SQL Server adapter when DatabaseType is true and an
' OleDb adapter otherwise. Every query fills the shared module-level DataSet, and the methods
' clear it once they have read their rows, so the next call starts with empty tables while the
' table schemas stay cached. The numbering methods read the first or last row of a sorted result
' and add one. Check_STard separately rewrites a list of number ranges into sorted, merged form.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Module Module2
    ''' <summary>
    ''' Shared by every method here. Clear removes rows but keeps the tables, so a later Fill into
    ''' the same table name reuses the columns it already has.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Reassigned to a fresh adapter for each query; only the most recent one is held between
    ''' calls.
    ''' </summary>
    Dim Adapt As SqlDataAdapter = New SqlDataAdapter
    Dim AAdapt As OleDbDataAdapter = New OleDbDataAdapter

#Region "Read"

    ''' <summary>
    ''' Returns the next Code for one CodeR in STable and fills the ByRef outputs from the row with
    ''' the highest Code. With On Error Resume Next, a failing statement is skipped and execution
    ''' continues, so outputs can keep their incoming values.
    ''' </summary>
    Public Function Read_SCode(ByVal CodeR As String, ByRef NameKh As String, ByRef SMoney As String, ByRef Kind As String, ByRef Option1 As Boolean, ByVal STable As String) As String
        On Error Resume Next
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [" & STable & "] Where [CodeR] = @CodeR Order By [Code] DESC", GSQLConnection)
            ' If(CodeR, "") binds an empty string rather than Nothing when no code is passed.
            Adapt.SelectCommand.Parameters.AddWithValue("@CodeR", If(CodeR, ""))
            Adapt.Fill(DS, STable) : Adapt.Dispose()
        Else
            ' OleDb binds parameters by position, so the "?" name does not matter; the order of
            ' AddWithValue calls must match the placeholders.
            AAdapt = New OleDbDataAdapter("SELECT * FROM [" & STable & "] Where [CodeR] = ? Order By [Code] DESC", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("?", If(CodeR, ""))
            AAdapt.Fill(DS, STable) : AAdapt.Dispose()
        End If
        If DS.Tables(STable).Rows.Count > 0 Then
            ' Rows are sorted by Code descending, so row 0 holds the largest Code. With late
            ' binding, the string + 1 is evaluated numerically, e.g. Code "41" gives 42, returned
            ' as "42".
            Read_SCode = DS.Tables(STable).Rows(0)!Code.ToString + 1
            NameKh = DS.Tables(STable).Rows(0)!NameKh.ToString
            SMoney = DS.Tables(STable).Rows(0)!Money.ToString
            Kind = DS.Tables(STable).Rows(0)!Kind.ToString
            ' NoName's text is converted to Boolean, so it has to read as a value such as "True"
            ' or "False".
            Option1 = DS.Tables(STable).Rows(0)!NoName.ToString
        Else
            ' No row for this CodeR: the return value becomes a fixed Arabic marker for ACC_A or
            ' ACC_B, or stays Nothing for any other table, and the outputs get defaults, with
            ' SMoney taken from Users_Money.
            If STable = "ACC_A" Then
                Read_SCode = "حساب_جديد"
            ElseIf STable = "ACC_B" Then
                Read_SCode = "زبون_جديد"
            End If
            NameKh = "الميزانية"
            SMoney = Users_Money
            Kind = ""
            Option1 = False
        End If
        ' Fill appends to an existing table, so without this the next call would also see this
        ' call's rows.
        DS.Clear()
    End Function
    ''' <summary>
    ''' Computes two numbers for a new ACC_D entry. NumRec is one more than the entries already
    ''' stored under NoInv, and NumB is one more than the NumB of the last row in the whole table.
    ''' </summary>
    Public Sub Read_NumB_ACC_D(ByVal NoInv As String, ByRef NumB As Integer, ByRef NumRec As String)
        ' On Error GoTo 0 turns off any handler, so a database error here propagates to the caller
        ' and the DataSet is not cleared.
        On Error GoTo 0
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM ACC_D Where [NoInv] = @NoInv Order By [NumB], [Number]", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@NoInv", If(NoInv, ""))
            Adapt.Fill(DS, "ACC_D") : Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM ACC_D Where [NoInv] = ? Order By [NumB], [Number]", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("?", If(NoInv, ""))
            AAdapt.Fill(DS, "ACC_D") : AAdapt.Dispose()
        End If
        ' Example: three rows with this NoInv give NumRec "4"; none gives "1".
        NumRec = DS.Tables("ACC_D").Rows.Count + 1
        DS.Clear()
        If DatabaseType Then
            ' Ordering by NumB then Number puts the row with the highest NumB last.
            Adapt = New SqlDataAdapter("SELECT * FROM ACC_D Order By [NumB], [Number]", GSQLConnection)
            Adapt.Fill(DS, "ACC_D") : Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM ACC_D Order By [NumB], [Number]", AccessConnection)
            AAdapt.Fill(DS, "ACC_D") : AAdapt.Dispose()
        End If
        If DS.Tables("ACC_D").Rows.Count = 0 Then
            NumB = 1
        Else
            ' Val reads the leading number and yields 0 for non-numeric text, so a last NumB of 17
            ' gives 18 and a blank one gives 1.
            NumB = Val(DS.Tables("ACC_D").Rows(DS.Tables("ACC_D").Rows.Count - 1)!NumB.ToString) + 1
        End If
        DS.Clear()
    End Sub

    ''' <summary>
    ''' Takes NumErs from the last row by Date and Number, which is the most recently dated entry
    ''' and not necessarily the highest NumErs; an empty table gives "1".
    ''' </summary>
    Public Sub Read_NumErs_Ship_A(ByRef NumErs As String)
        On Error Resume Next
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM Ship_A Order By [Date], [Number]", GSQLConnection)
            Adapt.Fill(DS, "Ship_A") : Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_A Order By [Date], [Number]", AccessConnection)
            AAdapt.Fill(DS, "Ship_A") : AAdapt.Dispose()
        End If
        If DS.Tables("Ship_A").Rows.Count = 0 Then
            NumErs = 1
        Else
            NumErs = Val(DS.Tables("Ship_A").Rows(DS.Tables("Ship_A").Rows.Count - 1)!NumErs.ToString) + 1
        End If
        DS.Clear()
    End Sub

    ''' <summary>
    ''' Two lookups. NumRec and NumB both become the last Ship_E row's NumB plus one, so they come
    ''' out equal. Tard is the number after the highest range already recorded for invoice NumInv.
    ''' </summary>
    Public Sub Read_NumRec_Ship_E(ByRef NumRec As String, ByRef Tard As String, ByRef NumB As Integer, ByVal NumInv As Integer)
        On Error GoTo 0
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM Ship_E Order By [NumB]", GSQLConnection)
            Adapt.Fill(DS, "Ship_E") : Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_E Order By [NumB]", AccessConnection)
            AAdapt.Fill(DS, "Ship_E") : AAdapt.Dispose()
        End If
        If DS.Tables("Ship_E").Rows.Count = 0 Then
            NumRec = 1 : NumB = 1
        Else
            NumB = Val(DS.Tables("Ship_E").Rows(DS.Tables("Ship_E").Rows.Count - 1)!NumB.ToString) + 1
            NumRec = Val(DS.Tables("Ship_E").Rows(DS.Tables("Ship_E").Rows.Count - 1)!NumB.ToString) + 1
        End If
        DS.Clear()

        If DatabaseType Then
            ' NumInv is an Integer, so it is concatenated as plain digits. Rows with FromTard 0
            ' are excluded and the rest are ordered by FromTard.
            Adapt = New SqlDataAdapter("SELECT * FROM Ship_E Where [NumInv] = " & NumInv & " And [FromTard] <> 0 Order By [FromTard]", GSQLConnection)
            Adapt.Fill(DS, "Ship_E") : Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_E Where [NumInv] = " & NumInv & " And [FromTard] <> 0 Order By [FromTard]", AccessConnection)
            AAdapt.Fill(DS, "Ship_E") : AAdapt.Dispose()
        End If
        If DS.Tables("Ship_E").Rows.Count = 0 Then
            Tard = 1
        Else
            ' The last row has the highest FromTard, and its ToTard plus one is returned; a last
            ' row covering 5 to 8 yields Tard "9".
            Tard = Val(DS.Tables("Ship_E").Rows(DS.Tables("Ship_E").Rows.Count - 1)!ToTard.ToString) + 1
        End If
        DS.Clear()
    End Sub
    ''' <summary>
    ''' Applies the first half of Read_NumRec_Ship_E to Ship_G: both outputs become the last NumB
    ''' plus one, or 1 on an empty table.
    ''' </summary>
    Public Sub Read_NumRec_Ship_G(ByRef NumRec As String, ByRef NumB As Integer)
        On Error Resume Next
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM Ship_G Order By [NumB]", GSQLConnection)
            Adapt.Fill(DS, "Ship_G") : Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM Ship_G Order By [NumB]", AccessConnection)
            AAdapt.Fill(DS, "Ship_G") : AAdapt.Dispose()
        End If
        If DS.Tables("Ship_G").Rows.Count = 0 Then
            NumRec = 1 : NumB = 1
        Else
            NumB = Val(DS.Tables("Ship_G").Rows(DS.Tables("Ship_G").Rows.Count - 1)!NumB.ToString) + 1
            NumRec = Val(DS.Tables("Ship_G").Rows(DS.Tables("Ship_G").Rows.Count - 1)!NumB.ToString) + 1
        End If
        DS.Clear()
    End Sub
    ''' <summary>
    ''' Returns the earliest and latest Date in STable, or today's date for both when the table has
    ''' no rows.
    ''' </summary>
    Public Sub Get_Dates(ByRef F_Date As Date, ByRef T_Date As Date, ByVal STable As String)
        On Error Resume Next
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM " & STable & " Order By [Date]", GSQLConnection)
            Adapt.Fill(DS, STable)
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM " & STable & " Order By [Date]", AccessConnection)
            AAdapt.Fill(DS, STable)
        End If
        If DS.Tables(STable).Rows.Count > 0 Then
            ' The value passes through its string form back to Date, which relies on the current
            ' culture parsing what ToString produced.
            F_Date = DS.Tables(STable).Rows(0)!Date.ToString
            T_Date = DS.Tables(STable).Rows(DS.Tables(STable).Rows.Count - 1)!Date.ToString
        Else
            F_Date = Now.Date : T_Date = Now.Date
        End If
        DS.Clear()
    End Sub

    ''' <summary>
    ''' Group By on the single field returns each distinct value once. FieldName serves both as the
    ''' SQL column and as the key for reading each row.
    ''' </summary>
    Public Sub Read_Text(ByRef Text As ComboBox, ByVal STable As String, ByVal FieldName As String)
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT [" & FieldName & "] FROM " & STable & " Group By [" & FieldName & "]", GSQLConnection)
            Adapt.Fill(DS, STable) : Text.Items.Clear()
        Else
            AAdapt = New OleDbDataAdapter("SELECT [" & FieldName & "] FROM " & STable & " Group By [" & FieldName & "]", AccessConnection)
            AAdapt.Fill(DS, STable) : Text.Items.Clear()
        End If
        For I As Integer = 0 To DS.Tables(STable).Rows.Count - 1
            Text.Items.Add(DS.Tables(STable).Rows(I)(FieldName).ToString)
        Next : DS.Clear()
    End Sub
    ''' <summary>
    ''' Loads every Ras value from ACC_Z, in sorted order, into KindR.
    ''' </summary>
    Public Sub Read_Ras(ByRef KindR As ComboBox)
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Z] Order By [Ras]", GSQLConnection)
            Adapt.Fill(DS, "ACC_Z") : KindR.Items.Clear()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Z] Order By [Ras]", AccessConnection)
            AAdapt.Fill(DS, "ACC_Z") : KindR.Items.Clear()
        End If
        For I As Integer = 0 To DS.Tables("ACC_Z").Rows.Count - 1
            KindR.Items.Add(DS.Tables("ACC_Z").Rows(I)!Ras.ToString)
        Next : DS.Clear()
    End Sub
    ''' <summary>
    ''' Loads the Money column of ACC_Y, ordered by Number, into the ComboBox.
    ''' </summary>
    Public Sub Read_SMoney(ByRef SMoney As ComboBox)
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Order By [Number]", GSQLConnection)
            Adapt.Fill(DS, "ACC_Y") : SMoney.Items.Clear()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Order By [Number]", AccessConnection)
            AAdapt.Fill(DS, "ACC_Y") : SMoney.Items.Clear()
        End If
        For I As Integer = 0 To DS.Tables("ACC_Y").Rows.Count - 1
            SMoney.Items.Add(DS.Tables("ACC_Y").Rows(I)!Money.ToString)
        Next : DS.Clear()
    End Sub

    ''' <summary>
    ''' Fills three controls in parallel from the Ship_A rows of one City, so the same index in
    ''' NumInv, NumErs and Text10 refers to the same row. A caller can use the index selected in one
    ''' to read the others.
    ''' </summary>
    Public Sub Read_NumErs(ByRef NumErs As ComboBox, ByRef NumInv As ComboBox, ByRef Text10 As ListBox, ByVal City As String)
        NumErs.Items.Clear() : NumInv.Items.Clear() : Text10.Items.Clear()
        ' Turning sorting off keeps Text10 in query order; a sorted ListBox would break the index
        ' match with the two combos.
        Text10.Sorted = False
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT [Number], [NumErs], [Text10] FROM [Ship_A] Where [City] = @City Group By [Number], [NumErs], [Text10] Order By [NumErs]", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@City", If(City, ""))
            Adapt.Fill(DS, "Ship_A")
        Else
            AAdapt = New OleDbDataAdapter("SELECT [Number], [NumErs], [Text10] FROM [Ship_A] Where [City] = ? Group By [Number], [NumErs], [Text10] Order By [NumErs]", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("?", If(City, ""))
            AAdapt.Fill(DS, "Ship_A")
        End If
        For I As Integer = 0 To DS.Tables("Ship_A").Rows.Count - 1
            NumInv.Items.Add(DS.Tables("Ship_A").Rows(I)!Number.ToString)
            NumErs.Items.Add(DS.Tables("Ship_A").Rows(I)!NumErs.ToString)
            Text10.Items.Add(DS.Tables("Ship_A").Rows(I)!Text10.ToString)
        Next : DS.Clear()
        ' Clears any leftover typed or selected text after reloading.
        NumErs.Text = "" : NumInv.Text = "" : Text10.Text = ""
    End Sub
    ''' <summary>
    ''' Loads ACC_Y into three lists, one entry per row ordered by Number, so index k in SMoney,
    ''' RMoney and SolM all come from the same row.
    ''' </summary>
    Public Sub Read_Money(ByRef SMoney As ComboBox, ByRef RMoney As ListBox, ByRef SolM As ListBox)
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Order By [Number]", GSQLConnection)
            Adapt.Fill(DS, "ACC_Y") : SMoney.Items.Clear()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Order By [Number]", AccessConnection)
            AAdapt.Fill(DS, "ACC_Y") : SMoney.Items.Clear()
        End If
        RMoney.Items.Clear() : SolM.Items.Clear()
        For I As Integer = 0 To DS.Tables("ACC_Y").Rows.Count - 1
            SMoney.Items.Add(DS.Tables("ACC_Y").Rows(I)!Money.ToString)
            RMoney.Items.Add(DS.Tables("ACC_Y").Rows(I)!RMoney.ToString)
            SolM.Items.Add(DS.Tables("ACC_Y").Rows(I)!SolM.ToString)
        Next : DS.Clear()
    End Sub
    ''' <summary>
    ''' Fills the unit list in English or Arabic depending on Is_Eng. Both lists share one order, so
    ''' an index chosen in one language matches the other; positions 5 and 8 both show "BOX" in
    ''' English.
    ''' </summary>
    Public Sub Read_Type(ByVal SType As ComboBox)
        SType.Items.Clear()
        If Is_Eng Then
            SType.Items.Add("PAKET")
            SType.Items.Add("PAIR")
            SType.Items.Add("D.Z.")
            SType.Items.Add("DUKMA")
            SType.Items.Add("BOX")
            SType.Items.Add("SET")
            SType.Items.Add("ENVEL")
            SType.Items.Add("BOX")
            SType.Items.Add("PIECE")
            SType.Items.Add("CARD")
            SType.Items.Add("K.G.")
            SType.Items.Add("METER")
            SType.Items.Add("GALON")
        Else
            SType.Items.Add("باكيت")
            SType.Items.Add("جوز")
            SType.Items.Add("دزينة")
            SType.Items.Add("دوكما")
            SType.Items.Add("صندوق")
            SType.Items.Add("طقم")
            SType.Items.Add("ظرف")
            SType.Items.Add("علبة")
            SType.Items.Add("قطعة")
            SType.Items.Add("كرت")
            SType.Items.Add("كغ")
            SType.Items.Add("متر")
            SType.Items.Add("برميل")
        End If
    End Sub
    ''' <summary>
    ''' Maps an Arabic unit name from Read_Type to its English label. Two Arabic units both map to
    ''' "BOX", and any text not listed returns an empty string.
    ''' </summary>
    Public Function To_English(ByVal SS As String) As String
        Select Case SS
            Case "باكيت" : Return "PAKET"
            Case "جوز" : Return "PAIR"
            Case "دزينة" : Return "D.Z."
            Case "دوكما" : Return "DUKMA"
            Case "صندوق" : Return "BOX"
            Case "طقم" : Return "SET"
            Case "ظرف" : Return "ENVEL"
            Case "علبة" : Return "BOX"
            Case "قطعة" : Return "PIECE"
            Case "كرت" : Return "CARD"
            Case "كغ" : Return "K.G."
            Case "متر" : Return "METER"
            Case "برميل" : Return "GALON"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Maps an English unit label back to Arabic; unknown labels return an empty string.
    ''' </summary>
    Public Function To_Arabic(ByVal SS As String) As String
        Select Case SS
            Case "PAKET" : Return "باكيت"
            Case "PAIR" : Return "جوز"
            Case "D.Z." : Return "دزينة"
            Case "DUKMA" : Return "دوكما"
            Case "BOX" : Return "صندوق"
            Case "SET" : Return "طقم"
            Case "ENVEL" : Return "ظرف"
            Case "BOX" : Return "علبة"
            Case "PIECE" : Return "قطعة"
            Case "CARD" : Return "كرت"
            Case "K.G." : Return "كغ"
            Case "METER" : Return "متر"
            Case "GALON" : Return "برميل"
            Case Else : Return ""
        End Select
    End Function
#End Region

    ''' <summary>
    ''' Normalizes numbers and ranges written like "7 - 1..3 - 4" into sorted, merged form, here
    ''' "1..4 - 7". Digits accumulate; ".." closes a range start, and " - " or the end of input
    ''' closes an end. A lone number serves as both start and end.
    ''' </summary>
    Public Function Check_STard(ByVal STard As String) As String
        Dim I, lenS As Integer, Check_B As Boolean = False, Check_C As Boolean = False, STard1 As String
        Dim A_FromTard As ArrayList = New ArrayList, A_ToTard As ArrayList = New ArrayList
        STard1 = ""
        If STard = "" Then Return ""
        ' Characters other than digits and the two separators are skipped, so stray letters or
        ' spaces drop out of the number being built.
        For I = 1 To Len(STard)
            If Mid(STard, I, 1) >= "0" And Mid(STard, I, 1) <= "9" Then
                STard1 = STard1 & Mid(STard, I, 1)
            ElseIf Mid(STard, I, 2) = ".." Then
                A_FromTard.Add(Val(STard1)) : STard1 = ""
            ElseIf Mid(STard, I, 3) = " - " Then
                A_ToTard.Add(Val(STard1))
                ' A number not preceded by ".." gets a matching start here, keeping both lists the
                ' same length.
                If A_FromTard.Count < A_ToTard.Count Then A_FromTard.Add(Val(STard1))
                STard1 = ""
            End If
        Next I
        ' Whatever follows the last separator is the final end value.
        A_ToTard.Add(Val(STard1))
        If A_FromTard.Count < A_ToTard.Count Then A_FromTard.Add(Val(STard1))
        Check_STard = ""
        ' Starts and ends are sorted separately, so the k-th smallest start pairs with the k-th
        ' smallest end; for non-overlapping input this matches sorting the pairs.
        A_FromTard.Sort() : A_ToTard.Sort()
        For I = 0 To A_FromTard.Count - 1
            ' A pair identical to the next one is skipped. Copying the previous pair into this
            ' slot keeps the I-1 comparison on the next pass pointing at the last pair actually
            ' written.
            If I < A_FromTard.Count - 1 Then
                If A_FromTard(I) = A_FromTard(I + 1) And A_ToTard(I) = A_ToTard(I + 1) Then
                    If I > 0 Then
                        A_FromTard(I) = A_FromTard(I - 1)
                        A_ToTard(I) = A_ToTard(I - 1)
                    End If
                    Continue For
                End If
            End If
            ' The first written pair starts the result, as a single number when its start equals
            ' its end.
            If Check_STard = "" Then
                If A_FromTard(I) = A_ToTard(I) Then
                    Check_STard = A_FromTard(I)
                Else
                    Check_STard = A_FromTard(I) & ".." & A_ToTard(I)
                End If
            Else
                ' Check_C tells whether the current pair is a range and Check_B whether the
                ' previous slot is one. Together they decide between appending "..end" and
                ' replacing the end already written at the tail.
                If A_FromTard(I) = A_ToTard(I) Then
                    Check_C = False
                Else
                    Check_C = True
                End If
                If A_FromTard(I - 1) = A_ToTard(I - 1) Then
                    Check_B = False
                Else
                    Check_B = True
                End If
                ' Adjacent pairs, e.g. previous 1..3 and current 4: the trailing "3" is cut by its
                ' digit length and 4 is appended, giving "1..4".
                If A_ToTard(I - 1) + 1 = A_FromTard(I) Then
                    If Not Check_B And Not Check_C Then
                        Check_STard = Check_STard & ".." & A_FromTard(I)
                        ' Setting this slot's start to the previous end turns it into a range, so
                        ' the next pass replaces the tail instead of adding another "..".
                        A_FromTard(I) = A_ToTard(I - 1)
                    ElseIf Check_B And Not Check_C Then
                        ' Str puts a leading space before non-negative numbers, so Trim is needed
                        ' to get the digit count to remove from the tail.
                        lenS = Len(Str(A_ToTard(I - 1)).Trim)
                        Check_STard = Mid(Check_STard, 1, Len(Check_STard) - lenS)
                        Check_STard = Check_STard & A_FromTard(I)
                        A_FromTard(I) = A_ToTard(I - 1)
                    ElseIf Check_B And Check_C Then
                        lenS = Len(Str(A_ToTard(I - 1)).Trim)
                        Check_STard = Mid(Check_STard, 1, Len(Check_STard) - lenS)
                        Check_STard = Check_STard & A_ToTard(I)
                    ElseIf Not Check_B And Check_C Then
                        Check_STard = Check_STard & ".." & A_ToTard(I)
                        A_FromTard(I) = A_ToTard(I - 1)
                    End If
                ElseIf A_ToTard(I - 1) + 1 < A_FromTard(I) Then
                    If Check_C Then
                        Check_STard = Check_STard & " - " & A_FromTard(I) & ".." & A_ToTard(I)
                    Else
                        Check_STard = Check_STard & " - " & A_FromTard(I)
                    End If
                ElseIf A_ToTard(I - 1) >= A_FromTard(I) Then
                    If Not Check_B And Not Check_C Then
                        Check_STard = Check_STard & ".." & A_ToTard(I)
                    ElseIf Check_B And Not Check_C Then
                        lenS = Len(Str(A_ToTard(I - 1)).Trim)
                        Check_STard = Mid(Check_STard, 1, Len(Check_STard) - lenS)
                        Check_STard = Check_STard & A_ToTard(I)
                    ElseIf Check_B And Check_C Then
                        lenS = Len(Str(A_ToTard(I - 1)).Trim)
                        Check_STard = Mid(Check_STard, 1, Len(Check_STard) - lenS)
                        Check_STard = Check_STard & A_ToTard(I)
                    ElseIf Not Check_B And Check_C Then
                        Check_STard = Check_STard & ".." & A_ToTard(I)
                    End If
                    A_FromTard(I) = A_FromTard(I - 1)
                End If
            End If
        Next I
        ' The result is held in the function name, so clearing the lists does not change what is
        ' returned.
        A_FromTard.Clear() : A_ToTard.Clear()
    End Function

    ''' <summary>
    ''' Lists installed printer names in the ComboBox; with none installed it is left empty.
    ''' </summary>
    Public Sub Read_Printer(ByRef Kind As ComboBox)
        Dim PKind As String
        Kind.Items.Clear()
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            For Each PKind In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                Kind.Items.Add(PKind)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns everything after the first "=", so "Key=Value" gives "Value"; text without "=" gives
    ''' an empty string.
    ''' </summary>
    Public Function CutS(ByVal S As String) As String
        On Error Resume Next
        Dim S2 As String = ""
        For I As Integer = 1 To Len(S)
            If Mid(S, I, 1) = "=" Then
                S2 = Mid(S, I + 1, Len(S) - I) : I = Len(S)
            End If
        Next
        Return S2
    End Function
End Module
