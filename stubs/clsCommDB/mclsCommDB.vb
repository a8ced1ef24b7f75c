' Stand-in for the company's shared database class: the connection and the terminal settings
' (INI\clsCommDB.xml beside clsCommDB.dll), for PostgreSQL instead of SQL Server.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Namespace clsCommDB

    Public Class XmlIni
        Public Xml会社 As String
        Public Xml店舗 As String
        Public Xml端末 As String
        Public Xml担当者 As String
        Public Xml担当Level As String
        Public Xml処理店舗 As String
        Public Xml伝票変更Pass As String
        Public Xml伝票削除Pass As String
        Public Xml実行chk As String
        Public XmlSYS_TYPE As String
        Public XmlCSV_WRITE_PATHLast As String
        Public XmlDB_HOST As String
        Public XmlDB_PORT As String
        Public XmlDB_NAME As String
        Public XmlDB_USER As String
    End Class

    Public Class mclsCommDB
        Public mcnnMate As Npgsql.NpgsqlConnection
        Public Xml初期設定 As XmlIni
        Public gintSYS_TYPE As Integer

        Private mstrIniPath As String = Path.Combine(Path.GetDirectoryName(GetType(mclsCommDB).Assembly.Location), "INI", "clsCommDB.xml")

        Public Sub New()
            Using sr As New StreamReader(mstrIniPath, Encoding.UTF8)
                Xml初期設定 = CType(New XmlSerializer(GetType(XmlIni)).Deserialize(sr), XmlIni)
            End Using
            gintSYS_TYPE = CInt(Val(Xml初期設定.XmlSYS_TYPE))
            With Xml初期設定
                mcnnMate = New Npgsql.NpgsqlConnection("Host=" & .XmlDB_HOST & ";Port=" & .XmlDB_PORT & ";Database=" & .XmlDB_NAME & ";Username=" & .XmlDB_USER)
            End With
        End Sub

        Public Sub psb共通終了()
            Using sw As New StreamWriter(mstrIniPath, False, New UTF8Encoding(False))
                Dim xs As New XmlSerializer(GetType(XmlIni))
                xs.Serialize(sw, Xml初期設定)
            End Using
        End Sub
    End Class

End Namespace
