Namespace Global.frmMASTER_GET

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class mfrmMASTER_GET
        Inherits System.Windows.Forms.Form

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblCond1 = New System.Windows.Forms.Label()
            Me.txtCond1From = New NnsTextBox.NnsTextBox()
            Me.lblCond1Kara = New System.Windows.Forms.Label()
            Me.txtCond1To = New NnsTextBox.NnsTextBox()
            Me.lvwList = New System.Windows.Forms.ListView()
            Me.colCD = New System.Windows.Forms.ColumnHeader()
            Me.colNM = New System.Windows.Forms.ColumnHeader()
            Me.btnOK = New System.Windows.Forms.Button()
            Me.btnCancel = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            '
            'lblCond1
            '
            Me.lblCond1.Location = New System.Drawing.Point(12, 14)
            Me.lblCond1.Name = "lblCond1"
            Me.lblCond1.Size = New System.Drawing.Size(80, 20)
            Me.lblCond1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'txtCond1From
            '
            Me.txtCond1From.Location = New System.Drawing.Point(96, 12)
            Me.txtCond1From.Name = "txtCond1From"
            Me.txtCond1From.NnsDefault = "0"
            Me.txtCond1From.NnsMaxValue = CType(999999, Decimal)
            Me.txtCond1From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC
            Me.txtCond1From.NnsNextFocus = True
            Me.txtCond1From.NnsSelAll = True
            Me.txtCond1From.Size = New System.Drawing.Size(80, 20)
            Me.txtCond1From.TabIndex = 1
            Me.txtCond1From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'lblCond1Kara
            '
            Me.lblCond1Kara.Location = New System.Drawing.Point(180, 14)
            Me.lblCond1Kara.Name = "lblCond1Kara"
            Me.lblCond1Kara.Size = New System.Drawing.Size(20, 20)
            Me.lblCond1Kara.Text = "～"
            '
            'txtCond1To
            '
            Me.txtCond1To.Location = New System.Drawing.Point(204, 12)
            Me.txtCond1To.Name = "txtCond1To"
            Me.txtCond1To.NnsDefault = "0"
            Me.txtCond1To.NnsMaxValue = CType(999999, Decimal)
            Me.txtCond1To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC
            Me.txtCond1To.NnsNextFocus = True
            Me.txtCond1To.NnsSelAll = True
            Me.txtCond1To.Size = New System.Drawing.Size(80, 20)
            Me.txtCond1To.TabIndex = 2
            Me.txtCond1To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'lvwList
            '
            Me.lvwList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCD, Me.colNM})
            Me.lvwList.FullRowSelect = True
            Me.lvwList.HideSelection = False
            Me.lvwList.Location = New System.Drawing.Point(12, 44)
            Me.lvwList.MultiSelect = False
            Me.lvwList.Name = "lvwList"
            Me.lvwList.Size = New System.Drawing.Size(376, 300)
            Me.lvwList.TabIndex = 3
            Me.lvwList.View = System.Windows.Forms.View.Details
            '
            'colCD
            '
            Me.colCD.Text = "コード"
            Me.colCD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            Me.colCD.Width = 80
            '
            'colNM
            '
            Me.colNM.Text = "名称"
            Me.colNM.Width = 270
            '
            'btnOK
            '
            Me.btnOK.Location = New System.Drawing.Point(226, 352)
            Me.btnOK.Name = "btnOK"
            Me.btnOK.Size = New System.Drawing.Size(78, 30)
            Me.btnOK.TabIndex = 4
            Me.btnOK.Text = "選 択"
            '
            'btnCancel
            '
            Me.btnCancel.Location = New System.Drawing.Point(310, 352)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Size = New System.Drawing.Size(78, 30)
            Me.btnCancel.TabIndex = 5
            Me.btnCancel.Text = "キャンセル"
            '
            'mfrmMASTER_GET
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(400, 394)
            Me.Controls.Add(Me.lblCond1)
            Me.Controls.Add(Me.txtCond1From)
            Me.Controls.Add(Me.lblCond1Kara)
            Me.Controls.Add(Me.txtCond1To)
            Me.Controls.Add(Me.lvwList)
            Me.Controls.Add(Me.btnOK)
            Me.Controls.Add(Me.btnCancel)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.KeyPreview = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "mfrmMASTER_GET"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "検索"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents lblCond1 As System.Windows.Forms.Label
        Friend WithEvents txtCond1From As NnsTextBox.NnsTextBox
        Friend WithEvents lblCond1Kara As System.Windows.Forms.Label
        Friend WithEvents txtCond1To As NnsTextBox.NnsTextBox
        Friend WithEvents lvwList As System.Windows.Forms.ListView
        Friend WithEvents colCD As System.Windows.Forms.ColumnHeader
        Friend WithEvents colNM As System.Windows.Forms.ColumnHeader
        Friend WithEvents btnOK As System.Windows.Forms.Button
        Friend WithEvents btnCancel As System.Windows.Forms.Button
    End Class

End Namespace
