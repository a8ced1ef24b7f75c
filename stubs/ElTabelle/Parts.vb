' Stand-in for GrapeCity.Win.ElTabelle : the enums, event arguments and helper objects of the
' multi-row grid (cells, column and row headers, shortcut keys).
Namespace GrapeCity.Win.ElTabelle
    Public Enum EditType
        LineEdit
        [ReadOnly]
    End Enum

    Public Enum MKeyAction
        FirstCell
        LeftCell
        RightCell
    End Enum

    Public Enum MoveStatus
        Normal
        CalendarPopup
    End Enum

    Public Enum CellNotifyEvents
        LockCell
        UnLockCell
    End Enum

    Public Class MEnterEditEventArgs
        Inherits EventArgs
    End Class

    Public Class MLeaveCellEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public ReadOnly Property MoveStatus As MoveStatus

        Public Sub New(ByVal enmStatus As MoveStatus)
            MoveStatus = enmStatus
        End Sub
    End Class

    Public Class MCellNotifyEventArgs
        Inherits EventArgs
        Public ReadOnly Property Name As CellNotifyEvents

        Public Sub New(ByVal enmName As CellNotifyEvents)
            Name = enmName
        End Sub
    End Class

    ' One cell of one record.
    Public Class MCell
        Private msht As MultiRowSheet
        Private mintRow As Integer
        Private mstrKey As String

        Friend Sub New(ByVal sht As MultiRowSheet, ByVal intRow As Integer, ByVal strKey As String)
            msht = sht
            mintRow = intRow
            mstrKey = strKey
        End Sub

        Public Property Text As String
            Get
                Return msht.fncGetText(mintRow, mstrKey)
            End Get
            Set(ByVal value As String)
                msht.subSetText(mintRow, mstrKey, value)
            End Set
        End Property

        Public Property Value As Object
            Get
                Return msht.fncGetValue(mintRow, mstrKey)
            End Get
            Set(ByVal value As Object)
                msht.subSetValue(mintRow, mstrKey, value)
            End Set
        End Property
    End Class

    ' A column header place (record -1) or the row header of a record.
    Public Class MHeader
        Private msht As MultiRowSheet
        Private mintRow, mintCol, mintLine As Integer

        Friend Sub New(ByVal sht As MultiRowSheet, ByVal intRow As Integer, ByVal intCol As Integer, ByVal intLine As Integer)
            msht = sht
            mintRow = intRow
            mintCol = intCol
            mintLine = intLine
        End Sub

        Public Property Caption As String
            Get
                Return msht.fncGetCaption(mintRow, mintCol, mintLine)
            End Get
            Set(ByVal value As String)
                msht.subSetCaption(mintRow, mintCol, mintLine, value)
            End Set
        End Property

        Public ReadOnly Property Size As Size
            Get
                If mintRow < 0 Then Return New Size(msht.fncColumnWidth(mintCol), MultiRowSheet.LINE_H)
                Return New Size(msht.RowHeaders.GetColumnWidth(0), MultiRowSheet.LINE_H)
            End Get
        End Property
    End Class

    Public Class MColumnHeaders
        Private msht As MultiRowSheet

        Friend Sub New(ByVal sht As MultiRowSheet)
            msht = sht
        End Sub

        Default Public ReadOnly Property Item(ByVal intCol As Integer, ByVal intLine As Integer) As MHeader
            Get
                Return New MHeader(msht, -1, intCol, intLine)
            End Get
        End Property

        Public Function GetColumnWidth(ByVal intCol As Integer) As Integer
            Return msht.fncColumnWidth(intCol)
        End Function
    End Class

    Public Class MRowHeaders
        Private msht As MultiRowSheet
        Public Property MaxMHeaders As Integer

        Friend Sub New(ByVal sht As MultiRowSheet)
            msht = sht
        End Sub

        Default Public ReadOnly Property Item(ByVal intRow As Integer, ByVal intCol As Integer, ByVal intLine As Integer) As MHeader
            Get
                Return New MHeader(msht, intRow, intCol, intLine)
            End Get
        End Property

        Public Function GetColumnWidth(ByVal intCol As Integer) As Integer
            Return msht.fncRowHeaderWidth()
        End Function
    End Class

    Public Class MRowFooters
        Public Property MaxMFooters As Integer
    End Class

    ' Key -> actions (MKeyAction values; -1 = no action, the key is swallowed).
    Public Class MShortcuts
        Friend mdic As New Dictionary(Of Keys, Array)

        Public Sub Add(ByVal key As Keys, ByVal actions As Array)
            mdic(key) = actions
        End Sub
    End Class
End Namespace
