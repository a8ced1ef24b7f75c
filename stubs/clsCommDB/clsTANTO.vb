' Stand-in for the company's staff class: the staff check on table TANTO.
Imports Npgsql

Namespace clsTANTO
    Public Class mclsTANTO
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer
        Public mlngCD As Long
        Public mstrTANTO_Name As String = ""
        Public mintPassWord As Integer
        Public mintLevel As Integer

        Public Function fncTANTO_Check() As Boolean
            Try
                Using cmd As New NpgsqlCommand("SELECT NM, PASSWORD, TLEVEL FROM TANTO WHERE KAISYA = @KAISYA AND CD = @CD", mcnnMate)
                    cmd.Parameters.AddWithValue("KAISYA", mintKAISYA)
                    cmd.Parameters.AddWithValue("CD", mlngCD)
                    Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                        If Not dr.Read() Then Return False
                        mstrTANTO_Name = dr.GetString(0)
                        mintPassWord = dr.GetInt32(1)
                        mintLevel = dr.GetInt32(2)
                    End Using
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class
End Namespace
