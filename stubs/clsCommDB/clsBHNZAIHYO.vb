' Stand-in for the company's price-change slip class: table BHNZAIHYO (read, list, insert, update,
' delete, previous change, next slip number, apply to the product master).
Imports Npgsql

Namespace clsBHNZAIHYO
    Public Class ClsBHNZAIHYO
        Public Structure Data_M
            Public intTENPO As Integer
            Public intSTRDATE As Integer
            Public intDENP As Integer
            Public lngJAN As Long
            Public intRIYU As Integer
            Public decKOSU As Decimal
            Public decDKIN As Decimal
            Public decDKINS As Decimal
            Public decOLD_UKIN As Decimal
            Public decOLD_UKINS As Decimal
            Public decUKIN As Decimal
            Public decUKINS As Decimal
            Public decOLD_UKEI As Decimal
            Public decOLD_UKEIS As Decimal
            Public decUKEI As Decimal
            Public decUKEIS As Decimal
            Public decSA_UKEI As Decimal
            Public decSA_UKEIS As Decimal
            Public intTEKIYO_FLAG As Integer
            Public intchkDelete As Integer
        End Structure

        Public Structure ListKey
            Public intTENPO_F As Integer
            Public intTENPO_T As Integer
            Public intSTRDATE_F As Integer
            Public intSTRDATE_T As Integer
            Public intDENP_F As Integer
            Public intDENP_T As Integer
            Public lngJAN_F As Long
            Public lngJAN_T As Long
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer
        Public mintTENPO As Integer
        Public mintSTRDATE As Integer
        Public mintDENP As Integer
        Public mlngTANTO As Long
        Public mlngJAN As Long
        Public mintTNMTNO As Integer
        Public mstrPGMID As String = ""
        Public mblnAutoRun As Boolean
        Public mintKIJUNBI As Integer
        Public mintBHNZYSEQ_999 As Integer
        Public mintM_udt_Max As Integer
        Public mintM_Raed_Max As Integer
        Public mstrOrderBy As String = ""
        Public mudtM() As Data_M
        Public mudtListKey As ListKey

        Private Const mcstrSelect As String = "SELECT TENPO, S_DATE, DENP, JAN, RIYU, KOSU, DKIN, DKINS, OLD_UKIN, OLD_UKINS, UKIN, UKINS, OLD_UKEI, OLD_UKEIS, UKEI, UKEIS, SA_UKEI, SA_UKEIS, TEKIYO_FLAG, TANTO FROM BHNZAIHYO WHERE KAISYA = @KAISYA AND "
        Private Const mcstrSlip As String = "KAISYA = @KAISYA AND TENPO = @TENPO AND S_DATE = @S_DATE AND DENP = @DENP"

        Public Sub New()
            subClear()
        End Sub

        Public Sub subClear()
            mintTENPO = 0
            mintSTRDATE = 0
            mintDENP = 0
            mlngTANTO = 0
            mlngJAN = 0
            mintM_Raed_Max = 0
            mintM_udt_Max = 0
            mstrOrderBy = ""
            mudtM = New Data_M(0) {}
            With mudtListKey
                .intTENPO_F = 0
                .intTENPO_T = 99999
                .intSTRDATE_F = 0
                .intSTRDATE_T = 99999999
                .intDENP_F = 0
                .intDENP_T = 99999999
                .lngJAN_F = 0
                .lngJAN_T = 9999999999999
            End With
        End Sub

        ' A command on the open connection carrying the slip header as @KAISYA, @TENPO, @S_DATE, @DENP.
        Private Function fncCmd(ByVal strSQL As String, Optional ByVal tr As NpgsqlTransaction = Nothing) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(strSQL, mcnnMate, tr)
            cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
            cmd.Parameters.AddWithValue("TENPO", mintTENPO)
            cmd.Parameters.AddWithValue("S_DATE", mintSTRDATE)
            cmd.Parameters.AddWithValue("DENP", mintDENP)
            Return cmd
        End Function

        ' Reads the rows into a new mudtM(1..n); element 0 is unused.
        Private Function fncRead(ByVal cmd As NpgsqlCommand, ByVal blnTanto As Boolean) As Boolean
            Dim lst As New List(Of Data_M)
            Dim udt As Data_M
            mintM_Raed_Max = 0
            Try
                Using cmd
                    Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                        lst.Add(New Data_M)
                        While dr.Read()
                            udt = New Data_M
                            udt.intTENPO = dr.GetInt32(0)
                            udt.intSTRDATE = dr.GetInt32(1)
                            udt.intDENP = dr.GetInt32(2)
                            udt.lngJAN = dr.GetInt64(3)
                            udt.intRIYU = dr.GetInt32(4)
                            udt.decKOSU = dr.GetDecimal(5)
                            udt.decDKIN = dr.GetDecimal(6)
                            udt.decDKINS = dr.GetDecimal(7)
                            udt.decOLD_UKIN = dr.GetDecimal(8)
                            udt.decOLD_UKINS = dr.GetDecimal(9)
                            udt.decUKIN = dr.GetDecimal(10)
                            udt.decUKINS = dr.GetDecimal(11)
                            udt.decOLD_UKEI = dr.GetDecimal(12)
                            udt.decOLD_UKEIS = dr.GetDecimal(13)
                            udt.decUKEI = dr.GetDecimal(14)
                            udt.decUKEIS = dr.GetDecimal(15)
                            udt.decSA_UKEI = dr.GetDecimal(16)
                            udt.decSA_UKEIS = dr.GetDecimal(17)
                            udt.intTEKIYO_FLAG = dr.GetInt32(18)
                            If blnTanto Then mlngTANTO = dr.GetInt64(19)
                            lst.Add(udt)
                        End While
                    End Using
                End Using
            Catch
                Return False
            End Try
            mudtM = lst.ToArray()
            mintM_Raed_Max = lst.Count - 1
            Return True
        End Function

        Public Function FncData_Get() As Boolean
            Return fncRead(fncCmd(mcstrSelect & mcstrSlip & " ORDER BY GYO"), True)
        End Function

        Public Function FncList_Get() As Boolean
            Dim cmd As NpgsqlCommand = fncCmd(mcstrSelect & "TENPO BETWEEN @TF AND @TT AND S_DATE BETWEEN @SF AND @ST AND DENP BETWEEN @DF AND @DT AND JAN BETWEEN @JF AND @JT ORDER BY " &
                                              If(mstrOrderBy = "", "S_DATE, TENPO, DENP, GYO", mstrOrderBy))
            With mudtListKey
                cmd.Parameters.AddWithValue("TF", .intTENPO_F)
                cmd.Parameters.AddWithValue("TT", .intTENPO_T)
                cmd.Parameters.AddWithValue("SF", .intSTRDATE_F)
                cmd.Parameters.AddWithValue("ST", .intSTRDATE_T)
                cmd.Parameters.AddWithValue("DF", .intDENP_F)
                cmd.Parameters.AddWithValue("DT", .intDENP_T)
                cmd.Parameters.AddWithValue("JF", .lngJAN_F)
                cmd.Parameters.AddWithValue("JT", .lngJAN_T)
            End With
            Return fncRead(cmd, False)
        End Function

        Public Function Fnc直前売変データ検索() As Boolean
            Dim cmd As NpgsqlCommand = fncCmd(mcstrSelect & "TENPO = @TENPO AND JAN = @JAN AND (S_DATE < @S_DATE OR (S_DATE = @S_DATE AND DENP < @DENP)) ORDER BY S_DATE DESC, DENP DESC, GYO DESC LIMIT 1")
            cmd.Parameters.AddWithValue("JAN", mlngJAN)
            Return fncRead(cmd, False)
        End Function

        ' Runs the slip's delete and/or the insert of its unflagged rows in one transaction.
        Private Function fncWrite(ByVal blnDelete As Boolean, ByVal blnInsert As Boolean) As Boolean
            Dim intGYO As Integer = 0
            Try
                Using tr As NpgsqlTransaction = mcnnMate.BeginTransaction()
                    If blnDelete Then
                        Using cmd As NpgsqlCommand = fncCmd("DELETE FROM BHNZAIHYO WHERE " & mcstrSlip, tr)
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                    If blnInsert Then
                        For intI As Integer = 1 To mintM_udt_Max
                            If mudtM(intI).intchkDelete <> 0 Then Continue For
                            intGYO += 1
                            Using cmd As NpgsqlCommand = fncCmd("INSERT INTO BHNZAIHYO (KAISYA, TENPO, S_DATE, DENP, GYO, JAN, TANTO, RIYU, KOSU, DKIN, DKINS, OLD_UKIN, OLD_UKINS, UKIN, UKINS," &
                                                                " OLD_UKEI, OLD_UKEIS, UKEI, UKEIS, SA_UKEI, SA_UKEIS, TEKIYO_FLAG, TNMTNO, PGMID) VALUES (@KAISYA, @TENPO, @S_DATE, @DENP, @GYO, @JAN, @TANTO," &
                                                                " @RIYU, @KOSU, @DKIN, @DKINS, @OLD_UKIN, @OLD_UKINS, @UKIN, @UKINS, @OLD_UKEI, @OLD_UKEIS, @UKEI, @UKEIS, @SA_UKEI, @SA_UKEIS, 0, @TNMTNO, @PGMID)", tr)
                                With mudtM(intI)
                                    cmd.Parameters.AddWithValue("GYO", intGYO)
                                    cmd.Parameters.AddWithValue("JAN", .lngJAN)
                                    cmd.Parameters.AddWithValue("TANTO", mlngTANTO)
                                    cmd.Parameters.AddWithValue("RIYU", .intRIYU)
                                    cmd.Parameters.AddWithValue("KOSU", .decKOSU)
                                    cmd.Parameters.AddWithValue("DKIN", .decDKIN)
                                    cmd.Parameters.AddWithValue("DKINS", .decDKINS)
                                    cmd.Parameters.AddWithValue("OLD_UKIN", .decOLD_UKIN)
                                    cmd.Parameters.AddWithValue("OLD_UKINS", .decOLD_UKINS)
                                    cmd.Parameters.AddWithValue("UKIN", .decUKIN)
                                    cmd.Parameters.AddWithValue("UKINS", .decUKINS)
                                    cmd.Parameters.AddWithValue("OLD_UKEI", .decOLD_UKEI)
                                    cmd.Parameters.AddWithValue("OLD_UKEIS", .decOLD_UKEIS)
                                    cmd.Parameters.AddWithValue("UKEI", .decUKEI)
                                    cmd.Parameters.AddWithValue("UKEIS", .decUKEIS)
                                    cmd.Parameters.AddWithValue("SA_UKEI", .decSA_UKEI)
                                    cmd.Parameters.AddWithValue("SA_UKEIS", .decSA_UKEIS)
                                    cmd.Parameters.AddWithValue("TNMTNO", mintTNMTNO)
                                    cmd.Parameters.AddWithValue("PGMID", If(mstrPGMID, ""))
                                End With
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End If
                    tr.Commit()
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function

        Public Function FncInsert_Syori() As Boolean
            Return fncWrite(False, True)
        End Function

        Public Function FncUpdate_Syori() As Boolean
            Return fncWrite(True, True)
        End Function

        Public Function FncDelete_Syori() As Boolean
            Return fncWrite(True, False)
        End Function

        ' Next slip number from sequence BHNZYSEQ_999, skipping numbers already used by this store and date.
        Public Function pfcGetBHNZYSEQ_999() As Boolean
            Try
                Using cmd As NpgsqlCommand = fncCmd("SELECT nextval('BHNZYSEQ_999')")
                    Using cmdChk As NpgsqlCommand = fncCmd("SELECT COUNT(*) FROM BHNZAIHYO WHERE " & mcstrSlip)
                        Do
                            mintBHNZYSEQ_999 = CInt(cmd.ExecuteScalar())
                            cmdChk.Parameters("DENP").Value = mintBHNZYSEQ_999
                        Loop While CLng(cmdChk.ExecuteScalar()) > 0
                    End Using
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function

        ' Applies every unapplied row dated up to mintKIJUNBI to the product master, oldest first: the
        ' product takes the new price, the row takes the product's stock and cost and is marked applied.
        Public Function FncBaihen_Tekiyo() As Boolean
            Dim lst As New List(Of Object())
            Dim intLock As Integer
            Try
                Using tr As NpgsqlTransaction = mcnnMate.BeginTransaction()
                    Using cmd As NpgsqlCommand = fncCmd("SELECT COALESCE((SELECT SYOHN_TENPO_LOCK FROM KAISYA WHERE CD = @KAISYA), 0)", tr)
                        intLock = CInt(cmd.ExecuteScalar())
                    End Using
                    Using cmd As NpgsqlCommand = fncCmd("SELECT TENPO, S_DATE, DENP, GYO, JAN, UKIN, UKINS FROM BHNZAIHYO WHERE KAISYA = @KAISYA AND TEKIYO_FLAG = 0 AND S_DATE <= @KIJUNBI ORDER BY S_DATE, DENP, GYO", tr)
                        cmd.Parameters.AddWithValue("KIJUNBI", mintKIJUNBI)
                        Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                            While dr.Read()
                                Dim objRow(6) As Object
                                dr.GetValues(objRow)
                                lst.Add(objRow)
                            End While
                        End Using
                    End Using
                    For Each objRow As Object() In lst
                        Using cmd As NpgsqlCommand = fncCmd("WITH S AS (UPDATE SYOHN SET UKIN = @UKIN, UKINS = @UKINS WHERE KAISYA = @KAISYA AND TENPO = @STENPO AND CD = @JAN RETURNING ZKOSU, DKIN, DKINS)" &
                                                            " UPDATE BHNZAIHYO SET TEKIYO_FLAG = 1, KOSU = COALESCE((SELECT ZKOSU FROM S), KOSU), DKIN = COALESCE((SELECT DKIN FROM S), DKIN)," &
                                                            " DKINS = COALESCE((SELECT DKINS FROM S), DKINS) WHERE " & mcstrSlip & " AND GYO = @GYO", tr)
                            cmd.Parameters("TENPO").Value = objRow(0)
                            cmd.Parameters("S_DATE").Value = objRow(1)
                            cmd.Parameters("DENP").Value = objRow(2)
                            cmd.Parameters.AddWithValue("GYO", objRow(3))
                            cmd.Parameters.AddWithValue("JAN", objRow(4))
                            cmd.Parameters.AddWithValue("UKIN", objRow(5))
                            cmd.Parameters.AddWithValue("UKINS", objRow(6))
                            cmd.Parameters.AddWithValue("STENPO", If(intLock = 1, 0, objRow(0)))
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    tr.Commit()
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class
End Namespace
