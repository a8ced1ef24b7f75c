' Stand-in for the company's product class: reads table SYOHN (the store's own row, else store 0).
Imports Npgsql

Namespace clsSYOHN
    Public Class mclsSYOHN
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintTENPO As Integer
            Public mlngCD As Long
            Public mstrNM As String
            Public mstrHINBAN As String
            Public mintBUMON As Integer
            Public mstrCOLOR As String
            Public mstrSSIZE As String
            Public mintCOLONO As Integer
            Public mintSIZENO As Integer
            Public mdecZKOSU As Decimal
            Public mdecDKIN As Decimal
            Public mdecDKINS As Decimal
            Public mdecUKIN As Decimal
            Public mdecUKINS As Decimal
            Public mintURITAX As Integer
            Public mintDELDATE As Integer
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSYOHN() As Data = New Data(0) {}

        Public Function fnc商品_get() As Boolean
            Try
                Using cmd As New NpgsqlCommand("SELECT TENPO, NM, HINBAN, BUMON, COLOR, SSIZE, COLONO, SIZENO, ZKOSU, DKIN, DKINS, UKIN, UKINS, URITAX, DELDATE FROM SYOHN" &
                                               " WHERE KAISYA = @KAISYA AND CD = @CD AND TENPO IN (@TENPO, 0) ORDER BY TENPO DESC LIMIT 1", mcnnMate)
                    cmd.Parameters.AddWithValue("KAISYA", mudtSYOHN(0).mintKAISYA)
                    cmd.Parameters.AddWithValue("CD", mudtSYOHN(0).mlngCD)
                    cmd.Parameters.AddWithValue("TENPO", mudtSYOHN(0).mintTENPO)
                    Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                        If Not dr.Read() Then Return False
                        With mudtSYOHN(0)
                            .mintTENPO = dr.GetInt32(0)
                            .mstrNM = dr.GetString(1)
                            .mstrHINBAN = dr.GetString(2)
                            .mintBUMON = dr.GetInt32(3)
                            .mstrCOLOR = dr.GetString(4)
                            .mstrSSIZE = dr.GetString(5)
                            .mintCOLONO = dr.GetInt32(6)
                            .mintSIZENO = dr.GetInt32(7)
                            .mdecZKOSU = dr.GetDecimal(8)
                            .mdecDKIN = dr.GetDecimal(9)
                            .mdecDKINS = dr.GetDecimal(10)
                            .mdecUKIN = dr.GetDecimal(11)
                            .mdecUKINS = dr.GetDecimal(12)
                            .mintURITAX = dr.GetInt32(13)
                            .mintDELDATE = dr.GetInt32(14)
                        End With
                    End Using
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class
End Namespace
