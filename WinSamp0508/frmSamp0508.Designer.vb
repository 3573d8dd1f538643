Partial Class frmSamp0508
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更可能です。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents cmdInput As System.Windows.Forms.Button
    Friend WithEvents lblInput As System.Windows.Forms.Label
    Friend WithEvents lblArrow2 As System.Windows.Forms.Label
    Friend WithEvents tmrLoad As System.Windows.Forms.Timer
    Friend WithEvents lblArrow1 As System.Windows.Forms.Label
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents lblInsert As System.Windows.Forms.Label
    Friend WithEvents cmdInsert As System.Windows.Forms.Button
    Friend WithEvents cmdTableName As System.Windows.Forms.Button
    Friend WithEvents txtTableName As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmdInput = New System.Windows.Forms.Button
        Me.lblInput = New System.Windows.Forms.Label
        Me.tmrLoad = New System.Windows.Forms.Timer(Me.components)
        Me.lblArrow1 = New System.Windows.Forms.Label
        Me.cmdTableName = New System.Windows.Forms.Button
        Me.lblTableName = New System.Windows.Forms.Label
        Me.txtTableName = New System.Windows.Forms.TextBox
        Me.lblArrow2 = New System.Windows.Forms.Label
        Me.cmdInsert = New System.Windows.Forms.Button
        Me.lblInsert = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdInput
        '
        Me.cmdInput.Location = New System.Drawing.Point(12, 12)
        Me.cmdInput.Name = "cmdInput"
        Me.cmdInput.Size = New System.Drawing.Size(136, 28)
        Me.cmdInput.TabIndex = 0
        Me.cmdInput.Text = "定義ファイルの指定(&I)..."
        '
        'lblInput
        '
        Me.lblInput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInput.Location = New System.Drawing.Point(152, 12)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(240, 28)
        Me.lblInput.TabIndex = 1
        Me.lblInput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblArrow1
        '
        Me.lblArrow1.Location = New System.Drawing.Point(64, 48)
        Me.lblArrow1.Name = "lblArrow1"
        Me.lblArrow1.Size = New System.Drawing.Size(16, 16)
        Me.lblArrow1.TabIndex = 2
        Me.lblArrow1.Text = "↓"
        '
        'cmdTableName
        '
        Me.cmdTableName.Enabled = False
        Me.cmdTableName.Location = New System.Drawing.Point(12, 68)
        Me.cmdTableName.Name = "cmdTableName"
        Me.cmdTableName.Size = New System.Drawing.Size(136, 28)
        Me.cmdTableName.TabIndex = 3
        Me.cmdTableName.Text = "テーブル名の指定(&T)"
        '
        'lblTableName
        '
        Me.lblTableName.Location = New System.Drawing.Point(152, 48)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(240, 16)
        Me.lblTableName.TabIndex = 4
        Me.lblTableName.Text = "テーブル名:"
        '
        'txtTableName
        '
        Me.txtTableName.Enabled = False
        Me.txtTableName.Location = New System.Drawing.Point(152, 72)
        Me.txtTableName.Name = "txtTableName"
        Me.txtTableName.Size = New System.Drawing.Size(240, 19)
        Me.txtTableName.TabIndex = 5
        Me.txtTableName.Text = ""
        '
        'lblArrow2
        '
        Me.lblArrow2.Location = New System.Drawing.Point(64, 104)
        Me.lblArrow2.Name = "lblArrow2"
        Me.lblArrow2.Size = New System.Drawing.Size(16, 16)
        Me.lblArrow2.TabIndex = 6
        Me.lblArrow2.Text = "↓"
        '
        'cmdInsert
        '
        Me.cmdInsert.Enabled = False
        Me.cmdInsert.Location = New System.Drawing.Point(12, 124)
        Me.cmdInsert.Name = "cmdInsert"
        Me.cmdInsert.Size = New System.Drawing.Size(136, 28)
        Me.cmdInsert.TabIndex = 7
        Me.cmdInsert.Text = "テータ生成(&D)..."
        '
        'lblInsert
        '
        Me.lblInsert.Location = New System.Drawing.Point(152, 124)
        Me.lblInsert.Name = "lblInsert"
        Me.lblInsert.Size = New System.Drawing.Size(240, 28)
        Me.lblInsert.TabIndex = 8
        Me.lblInsert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSamp0508
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(396, 169)
        Me.Controls.Add(Me.lblInsert)
        Me.Controls.Add(Me.cmdInsert)
        Me.Controls.Add(Me.lblArrow2)
        Me.Controls.Add(Me.txtTableName)
        Me.Controls.Add(Me.lblTableName)
        Me.Controls.Add(Me.cmdTableName)
        Me.Controls.Add(Me.lblArrow1)
        Me.Controls.Add(Me.lblInput)
        Me.Controls.Add(Me.cmdInput)
        Me.Name = "frmSamp0508"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データ投入プログラム"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
