''' <summary>
''' A dialog form whose Cancel closes it and whose z_close(1) closes it with DialogResult OK. Once
''' the form is first shown, it enlarges the lower and right panes of its two split containers in
''' proportion to the system scale percentage.
''' </summary>
Public Class for_Mod1

    Private Sub for_Mod1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        z_CtrlsBuju_bc()
    End Sub
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub butConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butConfirm.Click

    End Sub
    Public Sub z_close(ByVal nCloseType As Integer)
        If nCloseType = 1 Then
            Me.DialogResult = DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub z_CtrlsBuju_bc()
        Dim nAddW, nAddH As Integer

        ' Below 110 percent the designer layout is kept unchanged.
        If modGlobal.shaSysSizeLarge < 110 Then Exit Sub

        nAddH = (Me.SpliForm.Height - Me.SpliForm.SplitterDistance)
        ' The pane below or right of the splitter grows by the scale excess. Example: at 125 a
        ' 200-pixel pane gives 200 * 0.25 = 50, so the splitter moves back 50 and the pane becomes
        ' 250.
        nAddH = CInt(nAddH * (modGlobal.shaSysSizeLarge / 100 - 1))
        Me.SpliForm.SplitterDistance -= nAddH

        nAddW = (Me.SpliBottom.Width - Me.SpliBottom.SplitterDistance)
        nAddW = CInt(nAddW * (modGlobal.shaSysSizeLarge / 100 - 1))
        Me.SpliBottom.SplitterDistance -= nAddW
    End Sub
End Class
