<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fMain_C
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fMain_C))
        Me.rtbMsg = New System.Windows.Forms.RichTextBox()
        Me.cContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cLine = New System.Windows.Forms.ToolStripSeparator()
        Me.cExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.timerThreadRun = New System.Windows.Forms.Timer(Me.components)
        Me.cContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbMsg
        '
        Me.rtbMsg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbMsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbMsg.Location = New System.Drawing.Point(0, 0)
        Me.rtbMsg.Name = "rtbMsg"
        Me.rtbMsg.Size = New System.Drawing.Size(121, 43)
        Me.rtbMsg.TabIndex = 1
        Me.rtbMsg.Text = ""
        '
        'cContextMenuStrip
        '
        Me.cContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cOpen, Me.cLine, Me.cExit})
        Me.cContextMenuStrip.Name = "ContextMenuStrip1"
        Me.cContextMenuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.cContextMenuStrip.ShowImageMargin = False
        Me.cContextMenuStrip.Size = New System.Drawing.Size(103, 54)
        '
        'cOpen
        '
        Me.cOpen.Name = "cOpen"
        Me.cOpen.Size = New System.Drawing.Size(102, 22)
        Me.cOpen.Text = "   열기(&O)"
        '
        'cLine
        '
        Me.cLine.Name = "cLine"
        Me.cLine.Size = New System.Drawing.Size(99, 6)
        '
        'cExit
        '
        Me.cExit.Name = "cExit"
        Me.cExit.Size = New System.Drawing.Size(102, 22)
        Me.cExit.Text = "   종료(&X)"
        '
        'cTray
        '
        Me.cTray.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.cTray.BalloonTipText = "프린터전송..."
        Me.cTray.BalloonTipTitle = "프린트데몬"
        Me.cTray.ContextMenuStrip = Me.cContextMenuStrip
        Me.cTray.Icon = CType(resources.GetObject("cTray.Icon"), System.Drawing.Icon)
        Me.cTray.Text = "Print Daemon"
        Me.cTray.Visible = True
        '
        'fMain_C
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(121, 43)
        Me.Controls.Add(Me.rtbMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fMain_C"
        Me.Opacity = 0.0R
        Me.Text = "oblelio 영수증프린트"
        Me.cContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbMsg As System.Windows.Forms.RichTextBox
    Friend WithEvents cContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cLine As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cTray As System.Windows.Forms.NotifyIcon
    Friend WithEvents timerThreadRun As System.Windows.Forms.Timer

End Class
