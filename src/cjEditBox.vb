''' <summary>
''' A rich text box that turns its background grey while read-only and can build its own right-click
''' menu of editing commands. A menu click is handled in two stages: Closing records the index of
''' the clicked item in zn_SelIndex, and Closed runs the matching command and resets the index.
''' Opening enables each item from the undo and redo state, the selection and the clipboard. Item
''' positions are shared by all three handlers, so z_NewCMStrip must be called before the menu
''' exists, and its item order must match the indices the handlers use.
''' </summary>
Public Class cjEditBox
    Inherits System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' -1 means no menu command is pending; Closing sets an item index and Closed consumes it.
    ''' </summary>
    Private zn_SelIndex As Integer = -1
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub cjEditBox_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReadOnlyChanged
        If Me.ReadOnly Then
            Me.BackColor = Color.WhiteSmoke
        Else
            Me.BackColor = Color.White
        End If
    End Sub

    Public WithEvents zo_CMStrip As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' The order of the adds fixes the indices 0 to 7 used by Opening and Closed. The separator
    ''' takes index 6, so Select All is 7. Calling this again replaces the menu with a new one.
    ''' </summary>
    Public Sub z_NewCMStrip()
        zo_CMStrip = New System.Windows.Forms.ContextMenuStrip

        zo_CMStrip.ShowImageMargin = False
        zo_CMStrip.Items.Add("撤消        Ctrl+Z")
        zo_CMStrip.Items.Add("重作        Ctrl+Y")
        zo_CMStrip.Items.Add("剪切        Ctrl+X")
        zo_CMStrip.Items.Add("复制        Ctrl+C")
        zo_CMStrip.Items.Add("粘贴        Ctrl+V")
        zo_CMStrip.Items.Add("清除        Delete")
        zo_CMStrip.Items.Add(New System.Windows.Forms.ToolStripSeparator())
        zo_CMStrip.Items.Add("全部选定    Ctrl+A")

        Me.ContextMenuStrip = zo_CMStrip
    End Sub
    Private Sub zo_CMStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles zo_CMStrip.Opening
        Dim cSeltext As String = Nothing

        zo_CMStrip.Items(0).Enabled = Me.CanUndo
        zo_CMStrip.Items(1).Enabled = Me.CanRedo

        cSeltext = Me.SelectedText
        ' With an empty selection, Cut and Copy have nothing to act on, so they are disabled.
        If cSeltext Is Nothing OrElse cSeltext = "" Then
            zo_CMStrip.Items(2).Enabled = False
            zo_CMStrip.Items(3).Enabled = False
        Else
            zo_CMStrip.Items(2).Enabled = True
            zo_CMStrip.Items(3).Enabled = True
        End If
        zo_CMStrip.Items(4).Enabled = Clipboard.ContainsText()
        ' Clear has the same rule as Cut and Copy, because it only removes selected text.
        If cSeltext Is Nothing OrElse cSeltext = "" Then
            zo_CMStrip.Items(5).Enabled = False
        Else
            zo_CMStrip.Items(5).Enabled = True
        End If

        zo_CMStrip.Items(7).Enabled = Me.CanSelect
    End Sub
    ''' <summary>
    ''' Only records which item was clicked. The action waits until the menu has fully closed.
    ''' </summary>
    Private Sub zo_CMStrip_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles zo_CMStrip.Closing
        Dim oSelItem As Object = Nothing

        ' A menu dismissed by Escape or a click elsewhere runs nothing, even with an item highlighted.
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then Exit Sub

        ' The item still highlighted when the menu closes is the clicked one, and its position is
        ' what Closed dispatches on.
        For Each oSelItem In zo_CMStrip.Items
            If oSelItem.Selected Then
                zn_SelIndex = zo_CMStrip.Items.IndexOf(oSelItem)
            End If
        Next
    End Sub
    Private Sub zo_CMStrip_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles zo_CMStrip.Closed
        If zn_SelIndex < 0 Then Exit Sub

        Select Case zn_SelIndex
            Case 0   '撤消        Ctrl+Z
                Me.Undo()
            Case 1   '重作        Ctrl+Y
                Me.Redo()
            Case 2   '剪切        Ctrl+X
                Me.Cut()
            Case 3   '复制        Ctrl+C
                Me.Copy()
            Case 4   '粘贴        Ctrl+V
                Me.Paste()
            Case 5   '清除        Delete
                ' Replacing the selection with an empty string deletes it and leaves the clipboard
                ' unchanged.
                Me.SelectedText = ""
            Case 7   '全部选定    Ctrl+A
                Me.SelectAll()
        End Select
        ' The reset means that a later close without a click, or with an unmatched index, runs
        ' nothing.
        zn_SelIndex = -1
    End Sub
    '-----------------------------------

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)


    End Sub

End Class
