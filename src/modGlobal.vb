''' <summary>
''' Holds the shared display scale percentage, which starts at 100, plus the update folder and
''' download marker names. z_CtrlsBuju_Grid widens every grid column by that percentage once it is
''' 110 or more. For example, an 80-pixel column at 125 becomes 100.
''' </summary>
Public Class modGlobal
    Public Shared shaSysSizeLarge As Integer = 100

    Public Const conUpdateFolder As String = "EvrerelUpdate_new"   '存在当前文件夹，必要且不允许修改！ 供平台更新软件，下载文件
    Public Const conDownOkFile As String = "DownOk_all.cj"     '存在当前文件中，将此文件最后一次下载，表明文件下载完毕， 此为所有下载文件的最后一个（平台更新用）
    '其它软件module所需要的常量。
    '-----------------

    Public Shared Sub z_CtrlsBuju_Grid(ByVal oDataGridV As DataGridView)
        Dim mCol As DataGridViewColumn

        If shaSysSizeLarge < 110 Then Exit Sub

        If oDataGridV.ColumnCount <= 0 Then Exit Sub
        For Each mCol In oDataGridV.Columns
            mCol.Width = CInt(mCol.Width * shaSysSizeLarge / 100)
        Next

    End Sub
End Class
