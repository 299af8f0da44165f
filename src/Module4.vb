''' <summary>
''' Posts an amount to an account and to each account above it, then recomputes each one's balance
''' fields. Make_HR loads one ACC_A row at a time into the shared DataSet, from SQL Server or Access
''' depending on DatabaseType. It converts the amount through ACC_Y when currencies differ, adds it
''' to the debit or credit total, writes the results back with Data_UpDate, and follows CodeR to the
''' next account. Clearing the DataSet each pass keeps Rows(0) on the current account.
''' </summary>
Module Module4
    Private DS As New DataSet
    Private Adapt As New SqlClient.SqlDataAdapter
    Private AAdapt As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Returns the Bak computed for SCode itself, or 0 if any account in the chain is missing; the
    ''' walk ends at an empty CodeR.
    ''' </summary>
    Public Function Make_HR(ByVal Soler As Double, ByVal SolM As Double, ByVal Money As String, ByVal Cod As Boolean, ByVal SCode As String) As Double
        On Error GoTo Make_HR_Err
        Dim Bak, Daen, Maden, TotMak As Double
        Dim Rased As Double
        Dim SRased As String
        Dim TmpCode As String
        TmpCode = SCode
        Do While TmpCode <> ""
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", TmpCode)
                Adapt.Fill(DS, "ACC_A")
                ' Reset each pass, so if ACC_Y has no row for the account's currency the ratio
                ' SolM / MSolM stays 1 and the amount posts unconverted.
                MSolM = SolM
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ?", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("?", TmpCode)
                AAdapt.Fill(DS, "ACC_A")
                MSolM = SolM
            End If
            If DS.Tables("ACC_A").Rows.Count > 0 Then
                Dim OSolm As Double = ToDbl(DS.Tables("ACC_A").Rows(0)("Sol"))
                Daen = ToDbl(DS.Tables("ACC_A").Rows(0)("Daen"))
                Maden = ToDbl(DS.Tables("ACC_A").Rows(0)("Maden"))
                If DS.Tables("ACC_A").Rows(0)("Money").ToString <> Money Then
                    If DatabaseType = True Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                        Adapt.SelectCommand.Parameters.AddWithValue("@Money", DS.Tables("ACC_A").Rows(0)("Money").ToString)
                        Adapt.Fill(DS, "ACC_Y")
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                        AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("ACC_A").Rows(0)("Money").ToString)
                        AAdapt.Fill(DS, "ACC_Y")
                    End If
                    If DS.Tables("ACC_Y").Rows.Count > 0 Then
                        MSolM = CDbl(DS.Tables("ACC_Y").Rows(0)("SolM").ToString)
                    End If
                    ' Converts by rate ratio: Soler 10, SolM 3.75 and an account rate of 1 give
                    ' 37.5.
                    Bak = System.Math.Round(Soler * SolM / MSolM, Users_Digits)
                Else
                    Bak = System.Math.Round(Soler, Users_Digits)
                End If
                If Cod = True Then 'إذ كان مدين
                    Maden = System.Math.Round(Maden + Bak, Users_Digits)
                Else
                    Daen = System.Math.Round(Daen + Bak, Users_Digits)
                End If
                If Maden > Daen Then 'كان مدين
                    SRased = "مدين"
                    Rased = System.Math.Round(Maden - Daen, Users_Digits)
                ElseIf Maden < Daen Then
                    SRased = "دائن"
                    Rased = System.Math.Round(Daen - Maden, Users_Digits)
                Else
                    Rased = 0
                    SRased = ""
                End If
                ' Bak compares the new balance with Sol. Maden 100 and Daen 40 give Rased 60 on
                ' the debit side, so Sol 200 yields Bak 140; with the sides reversed it would be
                ' 260. Equal totals give Bak = |Sol|, and unequal totals with Sol 0 give 0.
                If Maden > Daen And OSolm > 0 Then
                    Bak = System.Math.Round(System.Math.Abs(OSolm) - Rased, Users_Digits)
                ElseIf Maden < Daen And OSolm > 0 Then
                    Bak = System.Math.Round(OSolm + Rased, Users_Digits)
                ElseIf Maden > Daen And OSolm < 0 Then
                    Bak = System.Math.Round(OSolm + Rased, Users_Digits)
                ElseIf Maden < Daen And OSolm < 0 Then
                    Bak = System.Math.Round(System.Math.Abs(OSolm) - Rased, Users_Digits)
                Else
                    If Rased = 0 Then
                        Bak = System.Math.Round(System.Math.Abs(OSolm), Users_Digits)
                    Else
                        Bak = 0
                    End If
                End If
                Data_UpDate("ACC_A", "[Bak] = " & Bak & ", [Maden] = " & Maden & ", [Daen] = " & Daen & ", [Rased] = " & Rased & ", [SRased] = '" & SRased & "'", " Where [Code] = '" & Replace(TmpCode, "'", "''") & "'")
                If TmpCode = SCode Then
                    TotMak = Bak
                End If

                ' CodeR must be read before DS.Clear, which empties every table, ACC_Y included.
                TmpCode = DS.Tables("ACC_A").Rows(0)("CodeR").ToString
                DS.Clear()
            Else
                DS.Clear()
                ' A missing account discards any Bak already taken from the first account.
                TotMak = 0
                Exit Do
            End If

        Loop
        Return TotMak
Make_HR_Err:
        Dim HrEx As Exception = Err.GetException()
        ' Clears the shared DataSet so a later call reads no stale rows, then rethrows the
        ' original exception.
        DS.Clear()
        Throw HrEx
    End Function

    Private Function ToDbl(ByVal V As Object) As Double
        ' Blank or DBNull fields count as zero; other non-numeric text makes CDbl throw.
        If V Is Nothing OrElse IsDBNull(V) OrElse V.ToString = "" Then Return 0
        Return CDbl(V.ToString)
    End Function
End Module
