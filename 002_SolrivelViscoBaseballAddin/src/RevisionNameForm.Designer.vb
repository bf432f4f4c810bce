Partial Class RevisionNameForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lsvPlayers As System.Windows.Forms.ListView
    Friend WithEvents colNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lsvPlayers = New System.Windows.Forms.ListView()
        Me.colNumber = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lsvPlayers
        '
        Me.lsvPlayers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNumber, Me.colName})
        Me.lsvPlayers.FullRowSelect = True
        Me.lsvPlayers.HideSelection = False
        Me.lsvPlayers.Location = New System.Drawing.Point(12, 12)
        Me.lsvPlayers.MultiSelect = False
        Me.lsvPlayers.Name = "lsvPlayers"
        Me.lsvPlayers.Size = New System.Drawing.Size(260, 160)
        Me.lsvPlayers.TabIndex = 0
        Me.lsvPlayers.View = System.Windows.Forms.View.Details
        '
        'colNumber
        '
        Me.colNumber.Text = "背番号"
        Me.colNumber.Width = 70
        '
        'colName
        '
        Me.colName.Text = "名前"
        Me.colName.Width = 160
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "背番号"
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(64, 181)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(60, 19)
        Me.txtNumber.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 212)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "名前"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(64, 209)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(208, 19)
        Me.txtName.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(116, 240)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(197, 240)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "キャンセル"
        '
        'RevisionNameForm
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(284, 277)
        Me.Controls.Add(Me.lsvPlayers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Visco
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RevisionNameForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "選手名の修正"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
