<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnAuthentication = New System.Windows.Forms.Button()
        Me.btnUploadKojiInfo = New System.Windows.Forms.Button()
        Me.btnImportPhoto = New System.Windows.Forms.Button()
        Me.btnImportPhotoAuto = New System.Windows.Forms.Button()
        Me.btnUploadFIGfiles = New System.Windows.Forms.Button()
        Me.btnGetAllProcess = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnAuthentication
        '
        Me.btnAuthentication.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAuthentication.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAuthentication.Location = New System.Drawing.Point(12, 12)
        Me.btnAuthentication.Name = "btnAuthentication"
        Me.btnAuthentication.Size = New System.Drawing.Size(335, 40)
        Me.btnAuthentication.TabIndex = 0
        Me.btnAuthentication.Text = "認証を行う"
        Me.btnAuthentication.UseVisualStyleBackColor = True
        '
        'btnUploadKojiInfo
        '
        Me.btnUploadKojiInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUploadKojiInfo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUploadKojiInfo.Location = New System.Drawing.Point(12, 62)
        Me.btnUploadKojiInfo.Name = "btnUploadKojiInfo"
        Me.btnUploadKojiInfo.Size = New System.Drawing.Size(335, 40)
        Me.btnUploadKojiInfo.TabIndex = 1
        Me.btnUploadKojiInfo.Text = "体系情報のアップロードを行う"
        Me.btnUploadKojiInfo.UseVisualStyleBackColor = True
        '
        'btnImportPhoto
        '
        Me.btnImportPhoto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportPhoto.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnImportPhoto.Location = New System.Drawing.Point(12, 112)
        Me.btnImportPhoto.Name = "btnImportPhoto"
        Me.btnImportPhoto.Size = New System.Drawing.Size(335, 40)
        Me.btnImportPhoto.TabIndex = 2
        Me.btnImportPhoto.Text = "写真の取り込みを行う"
        Me.btnImportPhoto.UseVisualStyleBackColor = True
        '
        'btnImportPhotoAuto
        '
        Me.btnImportPhotoAuto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportPhotoAuto.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnImportPhotoAuto.Location = New System.Drawing.Point(12, 158)
        Me.btnImportPhotoAuto.Name = "btnImportPhotoAuto"
        Me.btnImportPhotoAuto.Size = New System.Drawing.Size(335, 40)
        Me.btnImportPhotoAuto.TabIndex = 3
        Me.btnImportPhotoAuto.Text = "写真の取り込みを行う(自動)"
        Me.btnImportPhotoAuto.UseVisualStyleBackColor = True
        '
        'btnUploadFIGfiles
        '
        Me.btnUploadFIGfiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUploadFIGfiles.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUploadFIGfiles.Location = New System.Drawing.Point(12, 204)
        Me.btnUploadFIGfiles.Name = "btnUploadFIGfiles"
        Me.btnUploadFIGfiles.Size = New System.Drawing.Size(335, 40)
        Me.btnUploadFIGfiles.TabIndex = 4
        Me.btnUploadFIGfiles.Text = "豆図のアップロードを行う"
        Me.btnUploadFIGfiles.UseVisualStyleBackColor = True
        '
        'btnGetAllProcess
        '
        Me.btnGetAllProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGetAllProcess.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnGetAllProcess.Location = New System.Drawing.Point(12, 250)
        Me.btnGetAllProcess.Name = "btnGetAllProcess"
        Me.btnGetAllProcess.Size = New System.Drawing.Size(335, 40)
        Me.btnGetAllProcess.TabIndex = 5
        Me.btnGetAllProcess.Text = "ブラウザが起動しているか検知する"
        Me.btnGetAllProcess.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 329)
        Me.Controls.Add(Me.btnGetAllProcess)
        Me.Controls.Add(Me.btnUploadFIGfiles)
        Me.Controls.Add(Me.btnImportPhotoAuto)
        Me.Controls.Add(Me.btnImportPhoto)
        Me.Controls.Add(Me.btnUploadKojiInfo)
        Me.Controls.Add(Me.btnAuthentication)
        Me.Name = "frmMain"
        Me.Text = "メニュー"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAuthentication As System.Windows.Forms.Button
    Friend WithEvents btnUploadKojiInfo As System.Windows.Forms.Button
    Friend WithEvents btnImportPhoto As System.Windows.Forms.Button
    Friend WithEvents btnImportPhotoAuto As System.Windows.Forms.Button
    Friend WithEvents btnUploadFIGfiles As System.Windows.Forms.Button
    Friend WithEvents btnGetAllProcess As System.Windows.Forms.Button
End Class
