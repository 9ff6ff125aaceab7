<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmH1218NI_Err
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTENPO = New System.Windows.Forms.Label()
        Me.lblNM = New System.Windows.Forms.Label()
        Me.lblKin = New System.Windows.Forms.Label()
        Me.lbltenpoB = New System.Windows.Forms.Label()
        Me.lblKinB = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSYOHN = New System.Windows.Forms.Label()
        Me.lbltenpoBNm = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(1, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label1.Size = New System.Drawing.Size(502, 38)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "店舗によって売単価の相違がありました"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(1, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "商品コード :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "商品名 :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "基準売価 :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "相違店舗 :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(1, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(97, 23)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "店舗売価 :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTENPO
        '
        Me.lblTENPO.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTENPO.Location = New System.Drawing.Point(258, 46)
        Me.lblTENPO.Name = "lblTENPO"
        Me.lblTENPO.Size = New System.Drawing.Size(54, 23)
        Me.lblTENPO.TabIndex = 6
        Me.lblTENPO.Text = "12345"
        Me.lblTENPO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTENPO.Visible = False
        '
        'lblNM
        '
        Me.lblNM.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNM.Location = New System.Drawing.Point(92, 69)
        Me.lblNM.Name = "lblNM"
        Me.lblNM.Size = New System.Drawing.Size(411, 23)
        Me.lblNM.TabIndex = 7
        Me.lblNM.Text = "12345678901234567890123456789012345678901234567890"
        Me.lblNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKin
        '
        Me.lblKin.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKin.Location = New System.Drawing.Point(92, 92)
        Me.lblKin.Name = "lblKin"
        Me.lblKin.Size = New System.Drawing.Size(76, 23)
        Me.lblKin.TabIndex = 8
        Me.lblKin.Text = "12345"
        Me.lblKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbltenpoB
        '
        Me.lbltenpoB.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbltenpoB.Location = New System.Drawing.Point(92, 130)
        Me.lbltenpoB.Name = "lbltenpoB"
        Me.lbltenpoB.Size = New System.Drawing.Size(54, 23)
        Me.lbltenpoB.TabIndex = 9
        Me.lbltenpoB.Text = "12345"
        Me.lbltenpoB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKinB
        '
        Me.lblKinB.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinB.Location = New System.Drawing.Point(92, 153)
        Me.lblKinB.Name = "lblKinB"
        Me.lblKinB.Size = New System.Drawing.Size(76, 23)
        Me.lblKinB.TabIndex = 10
        Me.lblKinB.Text = "12345"
        Me.lblKinB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(43, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(154, 41)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "レジへの配信を行わないで配信店舗設定へ戻る" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(309, 223)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(147, 41)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "価格チェックを続行してレジへ配信します"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNext.Location = New System.Drawing.Point(312, 190)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(134, 30)
        Me.btnNext.TabIndex = 13
        Me.btnNext.Text = "続行"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(46, 190)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(134, 30)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "戻る"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblSYOHN
        '
        Me.lblSYOHN.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSYOHN.Location = New System.Drawing.Point(92, 46)
        Me.lblSYOHN.Name = "lblSYOHN"
        Me.lblSYOHN.Size = New System.Drawing.Size(118, 23)
        Me.lblSYOHN.TabIndex = 15
        Me.lblSYOHN.Text = "1234567890123"
        Me.lblSYOHN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbltenpoBNm
        '
        Me.lbltenpoBNm.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbltenpoBNm.Location = New System.Drawing.Point(145, 130)
        Me.lbltenpoBNm.Name = "lbltenpoBNm"
        Me.lbltenpoBNm.Size = New System.Drawing.Size(215, 23)
        Me.lbltenpoBNm.TabIndex = 16
        Me.lbltenpoBNm.Text = "12345"
        Me.lbltenpoBNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmH1218NI_Err
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(503, 261)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbltenpoBNm)
        Me.Controls.Add(Me.lblSYOHN)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblKinB)
        Me.Controls.Add(Me.lbltenpoB)
        Me.Controls.Add(Me.lblKin)
        Me.Controls.Add(Me.lblNM)
        Me.Controls.Add(Me.lblTENPO)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "FrmH1218NI_Err"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "[ 商品単価相違　]"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTENPO As System.Windows.Forms.Label
    Friend WithEvents lblNM As System.Windows.Forms.Label
    Friend WithEvents lblKin As System.Windows.Forms.Label
    Friend WithEvents lbltenpoB As System.Windows.Forms.Label
    Friend WithEvents lblKinB As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblSYOHN As System.Windows.Forms.Label
    Friend WithEvents lbltenpoBNm As System.Windows.Forms.Label
End Class
