<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cjEditBox
    Inherits System.Windows.Forms.RichTextBox

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '
        'cjEditBox
        '
        components = New System.ComponentModel.Container()
        Me.DetectUrls = False
        Me.ShowSelectionMargin = True
        Me.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.LanguageOption = System.Windows.Forms.RichTextBoxLanguageOptions.DualFont

        z_NewCMStrip()
    End Sub

End Class
