''' <summary>
''' A message dialog whose constructor sets the title and body text. Flag 1 hides Cancel, moves
''' Confirm into its place and relabels it to close. Confirm calls z_close with 1.
''' </summary>
Public Class forCommMess
    Sub New(ByVal cTitle As String, ByVal cMess As String, ByVal nFlag As Integer)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Text = cTitle
        Me.CjEditBox1.Text = cMess

        Select Case nFlag
            Case 1  '最后于升级提示
                Me.butCancel.Visible = False
                Me.butConfirm.Left = Me.butCancel.Left
                Me.butConfirm.Text = "关闭"
        End Select
    End Sub

    Private Sub butConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butConfirm.Click
        z_close(1)
    End Sub

End Class
