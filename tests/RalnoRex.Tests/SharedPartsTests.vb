''' <summary>
''' The shared dialogs, controls and grid scaling, as the program builds them.
''' </summary>
Public Class SharedPartsTests

    ''' <summary>
    ''' Shows oForm as a dialog, runs oOnShown once it is shown, and returns how it ended.
    ''' </summary>
    Private Shared Function z_ShowDialog(ByVal oForm As Form, ByVal oOnShown As Action) As DialogResult
        ' BeginInvoke posts oOnShown to the message queue, so it runs after every Shown handler
        ' has returned and while the modal loop of ShowDialog is pumping. The callback has to end
        ' the dialog itself, by a click or Close, or ShowDialog never returns.
        AddHandler oForm.Shown, Sub() oForm.BeginInvoke(oOnShown)
        Return oForm.ShowDialog()
    End Function

    <Fact>
    Public Sub CommMess_Flag1ShowsOneCloseButton_OtherFlagsKeepBoth()
        ' Flag 1 should give a read-only box, hide the cancel button and put the confirm button in
        ' its place with the close caption. Joining six values into one string checks them all in
        ' a single assertion.
        Dim oForm As New RalnoRex.forCommMess("升级信息", "内容", 1)
        Dim oConfirm As Button = oForm.Controls.Find("butConfirm", True)(0)
        Dim oBox As RichTextBox = oForm.Controls.Find("CjEditBox1", True)(0)
        Dim cSeen As String = ""

        Assert.Equal(DialogResult.OK, z_ShowDialog(oForm,
            Sub()
                ' The last value is True only when the confirm button has been moved to the cancel
                ' button's Left.
                cSeen = String.Join(",", oForm.Text, oBox.Text, oBox.ReadOnly, oForm.butCancel.Visible, oConfirm.Text, oConfirm.Left = oForm.butCancel.Left)
                oConfirm.PerformClick()
            End Sub))
        Assert.Equal("升级信息,内容,True,False,关闭,True", cSeen)

        ' Flag 0 keeps both buttons with their usual captions, and pressing cancel ends the dialog
        ' with Cancel instead of OK.
        oForm = New RalnoRex.forCommMess("提示", "内容", 0)
        oConfirm = oForm.Controls.Find("butConfirm", True)(0)
        Assert.Equal(DialogResult.Cancel, z_ShowDialog(oForm,
            Sub()
                cSeen = String.Join(",", oForm.butCancel.Visible, oForm.butCancel.Text, oConfirm.Visible, oConfirm.Text)
                oForm.butCancel.PerformClick()
            End Sub))
        Assert.Equal("True,取消,True,确认", cSeen)
    End Sub

    ''' <summary>
    ''' Records the laid-out splitters just before and just after the dialog's own Shown handler.
    ''' </summary>
    Private Class SplitterProbe
        Inherits RalnoRex.for_Mod1

        ''' <summary>
        ''' Each array holds the outer splitter's Height and SplitterDistance, then the bottom
        ''' splitter's Width and SplitterDistance.
        ''' </summary>
        Public zn_Before, zn_After As Integer()

        ''' <summary>
        ''' Sampling on both sides of MyBase.OnShown means the two arrays differ only by what the
        ''' dialog's own Shown handling changed. Close is posted rather than called, so it runs
        ''' after Shown has finished.
        ''' </summary>
        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            zn_Before = {SpliForm.Height, SpliForm.SplitterDistance, SpliBottom.Width, SpliBottom.SplitterDistance}
            MyBase.OnShown(e)
            zn_After = {SpliForm.Height, SpliForm.SplitterDistance, SpliBottom.Width, SpliBottom.SplitterDistance}
            BeginInvoke(New Action(AddressOf Close))
        End Sub
    End Class

    <Fact>
    Public Sub Mod1_MovesSplittersFrom110Percent()
        Try
            Dim oProbe As New SplitterProbe
            oProbe.ShowDialog()
            ' At the default scale of 100, Shown must leave both splitters where layout put them.
            Assert.Equal(oProbe.zn_Before, oProbe.zn_After)

            ' shaSysSizeLarge is shared state read by every dialog and grid, so the Finally resets
            ' it to 100 for the other tests.
            RalnoRex.modGlobal.shaSysSizeLarge = 125
            oProbe = New SplitterProbe
            oProbe.ShowDialog()
            Dim n() As Integer = oProbe.zn_Before
            ' At 125, each distance moves back by a quarter of the space after it. For example, a
            ' height of 400 and a distance of 300 give 300 - CInt(100 * 0.25) = 275.
            Assert.Equal({n(0), n(1) - CInt((n(0) - n(1)) * 0.25), n(2), n(3) - CInt((n(2) - n(3)) * 0.25)}, oProbe.zn_After)
        Finally
            RalnoRex.modGlobal.shaSysSizeLarge = 100
        End Try
    End Sub

    <Fact>
    Public Sub Grid_WidensColumnsFrom110Percent()
        Dim oGrid As New DataGridView
        oGrid.Columns.Add("a", "a")
        oGrid.Columns.Add("b", "b")
        oGrid.Columns(0).Width = 100
        oGrid.Columns(1).Width = 80

        Try
            ' This grid has already been through scaling at 100, so the call at 125 starts from
            ' the original 100 and 80.
            RalnoRex.modGlobal.z_CtrlsBuju_Grid(oGrid)
            Assert.Equal(100, oGrid.Columns(0).Width)

            RalnoRex.modGlobal.shaSysSizeLarge = 125
            RalnoRex.modGlobal.z_CtrlsBuju_Grid(oGrid)
            ' At 125 each width grows by 1.25: 100 becomes 125 and 80 becomes 100.
            Assert.Equal({125, 100}, oGrid.Columns.Cast(Of DataGridViewColumn).Select(Function(o) o.Width))
            ' A grid with no columns must go through scaling without throwing.
            RalnoRex.modGlobal.z_CtrlsBuju_Grid(New DataGridView)
        Finally
            RalnoRex.modGlobal.shaSysSizeLarge = 100
        End Try
    End Sub

    ''' <summary>
    ''' Opens the box's menu, highlights item nIndex (none when -1) and closes it for nReason, by
    ''' default as a click does. Returns which items were enabled when it opened.
    ''' </summary>
    Private Shared Function z_Pick(ByVal oBox As RalnoRex.cjEditBox, ByVal nIndex As Integer, Optional ByVal nReason As ToolStripDropDownCloseReason = ToolStripDropDownCloseReason.ItemClicked) As String
        Dim cEnabled As String

        oBox.zo_CMStrip.Show(oBox, New Drawing.Point(5, 5))
        ' One character per menu item, "1" when enabled, read while the menu is open and enabled
        ' from the box's state.
        cEnabled = String.Concat(oBox.zo_CMStrip.Items.Cast(Of ToolStripItem).Select(Function(o) If(o.Enabled, "1", "0")))
        If nIndex >= 0 Then oBox.zo_CMStrip.Items(nIndex).Select()
        ' The box runs the highlighted item only when the menu closes for ItemClicked. DoEvents
        ' lets that close finish before the caller checks the text or the clipboard.
        oBox.zo_CMStrip.Close(nReason)
        Application.DoEvents()
        Return cEnabled
    End Function

    <Fact>
    Public Sub EditBox_MenuEnablesFromStateAndRunsPickedItem()
        Using oForm As New Form
            Dim oBox As New RalnoRex.cjEditBox With {.Text = "abc def"}
            oForm.Controls.Add(oBox)
            oForm.Show()
            Application.DoEvents()
            Clipboard.Clear()
            Dim cUndoRedo As String = If(oBox.CanUndo, "1", "0") & If(oBox.CanRedo, "1", "0")

            ' With nothing selected and an empty clipboard, items 2 to 5 are off and item 7 is on.
            ' The character at index 6 is left out of the check. Index -1 highlights nothing, so
            ' the text is unchanged.
            Assert.Equal(cUndoRedo & "00001", z_Pick(oBox, -1).Remove(6, 1))
            Assert.Equal("abc def", oBox.Text)

            ' Item 7 selects the whole text.
            z_Pick(oBox, 7)
            Assert.Equal("abc def", oBox.SelectedText)
            ' With a selection, items 2 and 3 are enabled, and item 3 copies the selection to the
            ' clipboard.
            Assert.Equal("11", z_Pick(oBox, 3).Substring(2, 2))
            Assert.Equal("abc def", Clipboard.GetText())

            oBox.Select(0, 4)
            ' Selecting "abc " leaves "def" after item 5. The clipboard still holding the old text
            ' shows that item 5 removes the selection without copying it.
            Assert.Equal("1111", z_Pick(oBox, 5).Substring(2, 4))
            Assert.Equal("def", oBox.Text)
            Assert.Equal("abc def", Clipboard.GetText())

            oBox.Select(0, 1)
            ' A keyboard close does not run the highlighted item, so the text stays "def".
            z_Pick(oBox, 5, ToolStripDropDownCloseReason.Keyboard)
            Assert.Equal("def", oBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EditBox_ReadOnlyTurnsGray()
        Dim oBox As New RalnoRex.cjEditBox With {.ReadOnly = True}
        ' Setting ReadOnly changes the back colour at once, without the box being shown.
        Assert.Equal(Drawing.Color.WhiteSmoke, oBox.BackColor)
        oBox.ReadOnly = False
        Assert.Equal(Drawing.Color.White, oBox.BackColor)
    End Sub

End Class
