<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Recipe_add
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LineX1 = New TClass.lineX()
        Me.txt_FormNo = New TClass.text()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.txt_ColorNo = New TClass.text()
        Me.txt_CusName = New TClass.text()
        Me.txt_MatCode = New TClass.text()
        Me.txt_MatName = New TClass.text()
        Me.txt_DyeLotNo = New TClass.text()
        Me.txt_Shift = New TClass.text()
        Me.txt_Pieces = New TClass.text()
        Me.txt_weight = New TClass.text()
        Me.txt_ProdName = New TClass.text()
        Me.txt_ProdColor = New TClass.text()
        Me.txt_MachineNo = New TClass.text()
        Me.txt_Remarks = New TClass.text()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.ProcessBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DyeDb = New DyePro.DyeDb()
        Me.ProcessTableAdapter = New DyePro.DyeDbTableAdapters.ProcessTableAdapter()
        CType(Me.ProcessBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DyeDb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("楷体", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label9.Location = New System.Drawing.Point(152, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(265, 37)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "新工艺单"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LineX1
        '
        Me.LineX1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineX1.Location = New System.Drawing.Point(4, 53)
        Me.LineX1.Name = "LineX1"
        Me.LineX1.Size = New System.Drawing.Size(562, 3)
        Me.LineX1.TabIndex = 90
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "单号"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(294, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "日期"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "色号"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(294, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "客户名称"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "原材料"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 161)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "缸号"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(294, 161)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "班次"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 191)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "件数"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(294, 191)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "重量"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(24, 221)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "产品名称"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(294, 221)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "成品颜色"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(24, 251)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "机号"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(24, 281)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "备注"
        '
        'txt_FormNo
        '
        Me.txt_FormNo.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "FormNo", True))
        Me.txt_FormNo.Location = New System.Drawing.Point(100, 66)
        Me.txt_FormNo.Name = "txt_FormNo"
        Me.txt_FormNo.ReadOnly = True
        Me.txt_FormNo.Size = New System.Drawing.Size(160, 22)
        Me.txt_FormNo.TabIndex = 20
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.ProcessBindingSource, "ProcDate", True))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(370, 66)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(170, 21)
        Me.DateTimePicker1.TabIndex = 1
        '
        'txt_ColorNo
        '
        Me.txt_ColorNo.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "ColorNo", True))
        Me.txt_ColorNo.Location = New System.Drawing.Point(100, 96)
        Me.txt_ColorNo.Name = "txt_ColorNo"
        Me.txt_ColorNo.ReadOnly = True
        Me.txt_ColorNo.Size = New System.Drawing.Size(160, 22)
        Me.txt_ColorNo.TabIndex = 21
        '
        'txt_CusName
        '
        Me.txt_CusName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "CusName", True))
        Me.txt_CusName.Location = New System.Drawing.Point(370, 96)
        Me.txt_CusName.Name = "txt_CusName"
        Me.txt_CusName.ReadOnly = True
        Me.txt_CusName.Size = New System.Drawing.Size(170, 22)
        Me.txt_CusName.TabIndex = 22
        '
        'txt_MatCode
        '
        Me.txt_MatCode.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "MatCode", True))
        Me.txt_MatCode.Location = New System.Drawing.Point(100, 126)
        Me.txt_MatCode.Name = "txt_MatCode"
        Me.txt_MatCode.ReadOnly = True
        Me.txt_MatCode.Size = New System.Drawing.Size(90, 22)
        Me.txt_MatCode.TabIndex = 23
        '
        'txt_MatName
        '
        Me.txt_MatName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "MatName", True))
        Me.txt_MatName.Location = New System.Drawing.Point(195, 126)
        Me.txt_MatName.Name = "txt_MatName"
        Me.txt_MatName.ReadOnly = True
        Me.txt_MatName.Size = New System.Drawing.Size(345, 22)
        Me.txt_MatName.TabIndex = 24
        '
        'txt_DyeLotNo
        '
        Me.txt_DyeLotNo.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "DyeLotNo", True))
        Me.txt_DyeLotNo.Location = New System.Drawing.Point(100, 156)
        Me.txt_DyeLotNo.Name = "txt_DyeLotNo"
        Me.txt_DyeLotNo.p_AutoTab = True
        Me.txt_DyeLotNo.Size = New System.Drawing.Size(160, 22)
        Me.txt_DyeLotNo.TabIndex = 2
        '
        'txt_Shift
        '
        Me.txt_Shift.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "Shift", True))
        Me.txt_Shift.Location = New System.Drawing.Point(370, 156)
        Me.txt_Shift.Name = "txt_Shift"
        Me.txt_Shift.p_AutoTab = True
        Me.txt_Shift.Size = New System.Drawing.Size(170, 22)
        Me.txt_Shift.TabIndex = 3
        '
        'txt_Pieces
        '
        Me.txt_Pieces.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "Pieces", True))
        Me.txt_Pieces.Location = New System.Drawing.Point(100, 186)
        Me.txt_Pieces.Name = "txt_Pieces"
        Me.txt_Pieces.p_AutoTab = True
        Me.txt_Pieces.p_decimal = 0
        Me.txt_Pieces.P_ValueType = "N"
        Me.txt_Pieces.Size = New System.Drawing.Size(160, 22)
        Me.txt_Pieces.TabIndex = 4
        '
        'txt_weight
        '
        Me.txt_weight.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "weight", True))
        Me.txt_weight.Location = New System.Drawing.Point(370, 186)
        Me.txt_weight.Name = "txt_weight"
        Me.txt_weight.p_AutoTab = True
        Me.txt_weight.p_decimal = 2
        Me.txt_weight.P_ValueType = "N"
        Me.txt_weight.Size = New System.Drawing.Size(170, 22)
        Me.txt_weight.TabIndex = 5
        '
        'txt_ProdName
        '
        Me.txt_ProdName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "ProdName", True))
        Me.txt_ProdName.Location = New System.Drawing.Point(100, 216)
        Me.txt_ProdName.Name = "txt_ProdName"
        Me.txt_ProdName.p_AutoTab = True
        Me.txt_ProdName.Size = New System.Drawing.Size(160, 22)
        Me.txt_ProdName.TabIndex = 6
        '
        'txt_ProdColor
        '
        Me.txt_ProdColor.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "ProdColor", True))
        Me.txt_ProdColor.Location = New System.Drawing.Point(370, 216)
        Me.txt_ProdColor.Name = "txt_ProdColor"
        Me.txt_ProdColor.p_AutoTab = True
        Me.txt_ProdColor.Size = New System.Drawing.Size(170, 22)
        Me.txt_ProdColor.TabIndex = 7
        '
        'txt_MachineNo
        '
        Me.txt_MachineNo.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "MachineNo", True))
        Me.txt_MachineNo.Location = New System.Drawing.Point(100, 246)
        Me.txt_MachineNo.Name = "txt_MachineNo"
        Me.txt_MachineNo.p_AutoTab = True
        Me.txt_MachineNo.Size = New System.Drawing.Size(160, 22)
        Me.txt_MachineNo.TabIndex = 8
        '
        'txt_Remarks
        '
        Me.txt_Remarks.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProcessBindingSource, "Remarks", True))
        Me.txt_Remarks.Location = New System.Drawing.Point(100, 276)
        Me.txt_Remarks.Name = "txt_Remarks"
        Me.txt_Remarks.p_AutoTab = True
        Me.txt_Remarks.Size = New System.Drawing.Size(440, 22)
        Me.txt_Remarks.TabIndex = 9
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(384, 318)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 32)
        Me.btn_ok.TabIndex = 10
        Me.btn_ok.Text = "确定(&O)"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.CausesValidation = False
        Me.btn_cancel.Location = New System.Drawing.Point(465, 318)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 32)
        Me.btn_cancel.TabIndex = 11
        Me.btn_cancel.Text = "取消(&C)"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'ProcessBindingSource
        '
        Me.ProcessBindingSource.DataMember = "Process"
        Me.ProcessBindingSource.DataSource = Me.DyeDb
        '
        'DyeDb
        '
        Me.DyeDb.DataSetName = "DyeDb"
        Me.DyeDb.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ProcessTableAdapter
        '
        Me.ProcessTableAdapter.ClearBeforeFill = True
        '
        'Recipe_add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(570, 362)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_Remarks)
        Me.Controls.Add(Me.txt_MachineNo)
        Me.Controls.Add(Me.txt_ProdColor)
        Me.Controls.Add(Me.txt_ProdName)
        Me.Controls.Add(Me.txt_weight)
        Me.Controls.Add(Me.txt_Pieces)
        Me.Controls.Add(Me.txt_Shift)
        Me.Controls.Add(Me.txt_DyeLotNo)
        Me.Controls.Add(Me.txt_MatName)
        Me.Controls.Add(Me.txt_MatCode)
        Me.Controls.Add(Me.txt_CusName)
        Me.Controls.Add(Me.txt_ColorNo)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.txt_FormNo)
        Me.Controls.Add(Me.LineX1)
        Me.Controls.Add(Me.Label9)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Recipe_add"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "新工艺单"
        CType(Me.ProcessBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DyeDb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LineX1 As TClass.lineX
    Friend WithEvents txt_FormNo As TClass.text
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txt_ColorNo As TClass.text
    Friend WithEvents txt_CusName As TClass.text
    Friend WithEvents txt_MatCode As TClass.text
    Friend WithEvents txt_MatName As TClass.text
    Friend WithEvents txt_DyeLotNo As TClass.text
    Friend WithEvents txt_Shift As TClass.text
    Friend WithEvents txt_Pieces As TClass.text
    Friend WithEvents txt_weight As TClass.text
    Friend WithEvents txt_ProdName As TClass.text
    Friend WithEvents txt_ProdColor As TClass.text
    Friend WithEvents txt_MachineNo As TClass.text
    Friend WithEvents txt_Remarks As TClass.text
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents ProcessBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DyeDb As DyePro.DyeDb
    Friend WithEvents ProcessTableAdapter As DyePro.DyeDbTableAdapters.ProcessTableAdapter
End Class
