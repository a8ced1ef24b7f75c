' Stand-in for the company's department class: reads table BUMON.
Imports Npgsql

Namespace clsBUMON
    Public Class mclsBUMON
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintCD As Integer
            Public mstrNM As String
            Public mintURITAX As Integer
            Public mdecTAXRITU As Decimal
            Public mintZKUBN As Integer
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtBUMON() As Data = New Data(0) {}

        Public Function fnc部門_get() As Boolean
            Try
                Using cmd As New NpgsqlCommand("SELECT NM, URITAX, TAXRITU, ZKUBN FROM BUMON WHERE KAISYA = @KAISYA AND CD = @CD", mcnnMate)
                    cmd.Parameters.AddWithValue("KAISYA", mudtBUMON(0).mintKAISYA)
                    cmd.Parameters.AddWithValue("CD", mudtBUMON(0).mintCD)
                    Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                        If Not dr.Read() Then Return False
                        mudtBUMON(0).mstrNM = dr.GetString(0)
                        mudtBUMON(0).mintURITAX = dr.GetInt32(1)
                        mudtBUMON(0).mdecTAXRITU = dr.GetDecimal(2)
                        mudtBUMON(0).mintZKUBN = dr.GetInt32(3)
                    End Using
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class
End Namespace
