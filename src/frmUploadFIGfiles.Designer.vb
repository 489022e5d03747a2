<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUploadFIGfiles
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tmrOAuth2Check = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'tmrOAuth2Check
        '
        Me.tmrOAuth2Check.Interval = 3000
        '
        'frmUploadFIGfiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 111)
        Me.Name = "frmUploadFIGfiles"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "豆図のアップロード"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrOAuth2Check As Timer
End Class
