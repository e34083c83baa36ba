''' <summary>
''' 項目位置と項目文字列の組 (ヘッダ判定用)
''' </summary>
Public Class Item(Of TIndex, TItem)

    Public ReadOnly index As TIndex

    Public ReadOnly itemString As TItem

    ''' <summary>
    ''' Stores both values once; the ReadOnly fields cannot change after this constructor runs.
    ''' </summary>
    Public Sub New(ByVal index As TIndex, ByVal itemString As TItem)
        Me.index = index
        Me.itemString = itemString
    End Sub

End Class
