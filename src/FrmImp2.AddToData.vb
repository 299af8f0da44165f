''' <summary>
''' Add_To_Data is the import counterpart of FrmImp2.Add_To_Temp: it reads the form's own
''' recordsets on the imported file, so it has to be a member of FrmImp2.
''' </summary>
Partial Public Class FrmImp2

    ''' <summary>
    ''' Copies the current record of the recordset FrmImp2.Transfer has positioned for STable into the
    ''' company database. Tables whose row the caller made with Add_Rec_Empty (ACC_A, ACC_B, ACC_W,
    ''' Ship_A, Ship_E, Items1) are updated at [Number] = Num; the line tables (Ship_B/C/D, Ship_F,
    ''' ACC_E, Items2/3) get a new row with [Number] = Num. An imported account starts with zero
    ''' balances, because the caller posts the imported entries to it again with Make_HR. NumInv of
    ''' Ship_E/Ship_F becomes the consignment just imported (NumInv), which is what the caller looks
    ''' them up by.
    ''' </summary>
    Private Sub Add_To_Data(ByVal Num As Integer, ByVal STable As String)
        On Error Resume Next
        Dim Rc As ADODB.Recordset = TDataRc1, SF As String = "", SAdd As String = "", IsNew As Boolean = False
        Select Case STable
            Case "ACC_W"
                SF = "City,RCity,Money,RMoney,SolM,Stage1,Stage2,Stage3,Stage4,Stage5,UserName,LastDate"
            Case "Items1"
                SF = "Code,Desc,DescE,Price"
            Case "Ship_A"
                SF = "NumRec,Date,Customer,City,NumErs,FNameA,FAddrA,TNameA,TAddrA,FNameE,FAddrE,TNameE,TAddrE,Money,RMoney,SolM,NumTard,KgAll,KgNet,SolAll,Stage1,Stage2,Stage3,Stage4,Stage5," & _
                    "Text01,Text02,Text03,Text04,Text05,Text06,Text07,Text08,Text09,Text10,Text11,Text12,Text13,Text14," & _
                    "Txt01,Txt02,Txt03,Txt04,Txt05,Txt06,Txt07,Txt08,Txt09,Txt10,Txt11,Txt12,Txt13,Txt14,Txt15,Txt16,Txt17,Txt18,Txt19," & _
                    "Note1,Note2,Note3,Note4,Locked,NumCode1,Code1,Name1,NumCode2,Code2,Name2,UserName,LastDate"
            Case "ACC_A"
                Rc = TDataRc
                SF = "Code,Name,CodeR,NameR,Mos,NoName,SNoName,NameKh,Sol,Money,RMoney,Kind,KindR,Date,Note,Nationality,Phone1,Phone2,Phone3,Fax,Identity,EMail,Web," & _
                    "Addr1,Addr2,Addr3,Addr4,Addr5,Addr6,SP,Select,UserName,LastDate"
                SAdd = ", [Maden] = 0, [Daen] = 0, [Bak] = 0, [Rased] = 0, [SRased] = ''"
            Case "ACC_B"
                Rc = TDataRc
                SF = "Code,NameA,NameE,CodeR,NameR,NoName,SNoName,Mos,AddrA,AddrE,Phone1,Phone2,Phone3,Note,FileName,UserName,LastDate"
            Case "Ship_E"
                Rc = TDataRc2
                SF = "NumB,NumRec,NumInv,Num_G,Code,Date,City,NumErs,FCode,FNameA,FAddrA,FNameE,FAddrE,FPhone,TCode,TNameA,TAddrA,TNameE,TAddrE,TPhone," & _
                    "OCode,ONameA,OAddrA,ONameE,OAddrE,OPhone,Money1,RMoney1,SolM1,Money2,RMoney2,SolM2,NumTard,FromTard,ToTard,KgAll,KgS,KgO,SolKg," & _
                    "Sum01,Sum02,Sum03,Sum04,Sum05,Sum06,Sum07,Sum08,Sum09,Sum10,Text01,Text02,Text03,Text04,Text05,Goods," & _
                    "NumCode1,Code1,Name1,NumCode2,Code2,Name2,NumCode3,Code3,Name3,Note,Locked,UserName,LastDate"
            Case "Ship_B"
                Rc = TDataRc2 : IsNew = True
                SF = "NumP,Code,DescA,DescE,TypeA,TypeE,NumTrd,Num,SolOne,SolAll,Lines,Gomrok,KgS,KgAll,Quality,SSize"
            Case "Ship_C"
                Rc = TDataRc2 : IsNew = True
                SF = "NumP,Code,DescA,DescE,TypeA,TypeE,NumTrd,Num,SolOne,SolAll,Lines,Gomrok,KgS,KgAll,Notes"
            Case "Ship_D"
                Rc = TDataRc2 : IsNew = True
                SF = "NumP,Code,DescA,DescE,NumTrd,KgAll,Note"
            Case "Items2"
                Rc = TDataRc2 : IsNew = True
                SF = "Num,Code,Item,ItemE,Price,Type"
            Case "Items3"
                Rc = TDataRc2 : IsNew = True
                SF = "Num,City,Price,Type"
            Case "ACC_E"
                Rc = TDataRc3 : IsNew = True
                SF = "Num,Money,RMoney,SolM,NumCode,Code,Name,Maden,Daen,Note,Abeer,Date"
            Case "Ship_F"
                Rc = TDataRc3 : IsNew = True
                SF = "NumP,NumInv,NumErs,NumTrd,FrmTrd,ToTrd,DescA,DescE,TypeA,TypeE,Num,KgOne,S1,S2,S3,KgAll,First,SNum,SKgOne,Quality,SSize,SolOne,SolAll,PType,Num_G,Stock"
            Case Else
                Exit Sub
        End Select

        Dim F() As String = Split(SF, ","), V(UBound(F)) As Object, S As String = "", SV As String = "", P As String
        For I As Integer = 0 To UBound(F)
            ' Reset first: with On Error Resume Next a failed read would keep the previous value.
            V(I) = DBNull.Value
            V(I) = Rc.Fields(F(I)).Value
            If F(I) = "NumInv" Then V(I) = NumInv
            If V(I) Is Nothing Then V(I) = DBNull.Value
            P = If(DatabaseType, "@P" & I, "?")
            If IsNew Then
                S = S & ", [" & F(I) & "]" : SV = SV & ", " & P
            Else
                S = S & ", [" & F(I) & "] = " & P
            End If
        Next
        P = If(DatabaseType, "@Number", "?")
        If IsNew Then
            S = "INSERT INTO [" & STable & "] ([Number]" & S & ") Values (" & P & SV & ")"
        Else
            S = "UPDATE [" & STable & "] SET " & Mid(S, 3) & SAdd & " Where [Number] = " & P
        End If

        If DatabaseType = True Then
            GSQLCmd = New SqlClient.SqlCommand(S, GSQLConnection)
            GSQLCmd.Parameters.AddWithValue("@Number", Num)
            For I As Integer = 0 To UBound(F) : GSQLCmd.Parameters.AddWithValue("@P" & I, V(I)) : Next
            GSQLCmd.ExecuteNonQuery()
            GSQLCmd.Parameters.Clear()
        Else
            ' Access binds by position: Number comes first in the INSERT, last in the UPDATE.
            AccessCmd = New OleDb.OleDbCommand(S, AccessConnection)
            If IsNew Then AccessCmd.Parameters.AddWithValue("?", Num)
            For I As Integer = 0 To UBound(F) : AccessCmd.Parameters.AddWithValue("?", V(I)) : Next
            If Not IsNew Then AccessCmd.Parameters.AddWithValue("?", Num)
            AccessCmd.ExecuteNonQuery()
            AccessCmd.Parameters.Clear()
        End If
    End Sub

End Class
