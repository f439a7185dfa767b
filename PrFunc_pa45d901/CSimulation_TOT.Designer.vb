<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSimulation_TOT
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents pnlOUT As System.Windows.Forms.Panel
    Friend WithEvents lblOUT As System.Windows.Forms.Label
    Friend WithEvents lblOUT_Val As System.Windows.Forms.Label
    Friend WithEvents txtOUT_Val As System.Windows.Forms.TextBox
    Friend WithEvents lblOUT_Unit As System.Windows.Forms.Label
    Friend WithEvents lblOUT_Quality As System.Windows.Forms.Label
    Friend WithEvents cbxOUT_Quality As System.Windows.Forms.ComboBox
    Friend WithEvents lblOUT_Status As System.Windows.Forms.Label
    Friend WithEvents cbxOUT_Status As System.Windows.Forms.ComboBox
    Friend WithEvents pnlMode As System.Windows.Forms.Panel
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblActualMode As System.Windows.Forms.Label
    Friend WithEvents cbxActualMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblTargetMode As System.Windows.Forms.Label
    Friend WithEvents cbxTargetMode As System.Windows.Forms.ComboBox
    Friend WithEvents btnWriteRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnWrite As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.pnlOUT = New System.Windows.Forms.Panel
        Me.lblOUT = New System.Windows.Forms.Label
        Me.lblOUT_Val = New System.Windows.Forms.Label
        Me.txtOUT_Val = New System.Windows.Forms.TextBox
        Me.lblOUT_Unit = New System.Windows.Forms.Label
        Me.lblOUT_Quality = New System.Windows.Forms.Label
        Me.cbxOUT_Quality = New System.Windows.Forms.ComboBox
        Me.lblOUT_Status = New System.Windows.Forms.Label
        Me.cbxOUT_Status = New System.Windows.Forms.ComboBox
        Me.pnlMode = New System.Windows.Forms.Panel
        Me.lblMode = New System.Windows.Forms.Label
        Me.lblActualMode = New System.Windows.Forms.Label
        Me.cbxActualMode = New System.Windows.Forms.ComboBox
        Me.lblTargetMode = New System.Windows.Forms.Label
        Me.cbxTargetMode = New System.Windows.Forms.ComboBox
        Me.btnWriteRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnWrite = New JALDETO.GUI.Controls.CJaldetoButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlOUT.SuspendLayout()
        Me.pnlMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(696, 32)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOUT
        '
        Me.pnlOUT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOUT.Controls.Add(Me.lblOUT)
        Me.pnlOUT.Controls.Add(Me.lblOUT_Val)
        Me.pnlOUT.Controls.Add(Me.txtOUT_Val)
        Me.pnlOUT.Controls.Add(Me.lblOUT_Unit)
        Me.pnlOUT.Controls.Add(Me.lblOUT_Quality)
        Me.pnlOUT.Controls.Add(Me.cbxOUT_Quality)
        Me.pnlOUT.Controls.Add(Me.lblOUT_Status)
        Me.pnlOUT.Controls.Add(Me.cbxOUT_Status)
        Me.pnlOUT.Location = New System.Drawing.Point(8, 48)
        Me.pnlOUT.Name = "pnlOUT"
        Me.pnlOUT.Size = New System.Drawing.Size(680, 128)
        Me.pnlOUT.TabIndex = 1
        '
        'lblOUT
        '
        Me.lblOUT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOUT.Location = New System.Drawing.Point(8, 8)
        Me.lblOUT.Name = "lblOUT"
        Me.lblOUT.Size = New System.Drawing.Size(300, 20)
        Me.lblOUT.TabIndex = 2
        '
        'lblOUT_Val
        '
        Me.lblOUT_Val.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOUT_Val.Location = New System.Drawing.Point(8, 36)
        Me.lblOUT_Val.Name = "lblOUT_Val"
        Me.lblOUT_Val.Size = New System.Drawing.Size(150, 20)
        Me.lblOUT_Val.TabIndex = 3
        '
        'txtOUT_Val
        '
        Me.txtOUT_Val.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOUT_Val.Location = New System.Drawing.Point(168, 34)
        Me.txtOUT_Val.Name = "txtOUT_Val"
        Me.txtOUT_Val.Size = New System.Drawing.Size(180, 21)
        Me.txtOUT_Val.TabIndex = 4
        '
        'lblOUT_Unit
        '
        Me.lblOUT_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOUT_Unit.Location = New System.Drawing.Point(356, 36)
        Me.lblOUT_Unit.Name = "lblOUT_Unit"
        Me.lblOUT_Unit.Size = New System.Drawing.Size(120, 20)
        Me.lblOUT_Unit.TabIndex = 5
        '
        'lblOUT_Quality
        '
        Me.lblOUT_Quality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOUT_Quality.Location = New System.Drawing.Point(8, 66)
        Me.lblOUT_Quality.Name = "lblOUT_Quality"
        Me.lblOUT_Quality.Size = New System.Drawing.Size(150, 20)
        Me.lblOUT_Quality.TabIndex = 6
        '
        'cbxOUT_Quality
        '
        Me.cbxOUT_Quality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxOUT_Quality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOUT_Quality.Location = New System.Drawing.Point(168, 64)
        Me.cbxOUT_Quality.Name = "cbxOUT_Quality"
        Me.cbxOUT_Quality.Size = New System.Drawing.Size(300, 23)
        Me.cbxOUT_Quality.TabIndex = 7
        '
        'lblOUT_Status
        '
        Me.lblOUT_Status.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOUT_Status.Location = New System.Drawing.Point(8, 96)
        Me.lblOUT_Status.Name = "lblOUT_Status"
        Me.lblOUT_Status.Size = New System.Drawing.Size(150, 20)
        Me.lblOUT_Status.TabIndex = 8
        '
        'cbxOUT_Status
        '
        Me.cbxOUT_Status.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxOUT_Status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOUT_Status.Location = New System.Drawing.Point(168, 94)
        Me.cbxOUT_Status.Name = "cbxOUT_Status"
        Me.cbxOUT_Status.Size = New System.Drawing.Size(300, 23)
        Me.cbxOUT_Status.TabIndex = 9
        '
        'pnlMode
        '
        Me.pnlMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMode.Controls.Add(Me.lblMode)
        Me.pnlMode.Controls.Add(Me.lblActualMode)
        Me.pnlMode.Controls.Add(Me.cbxActualMode)
        Me.pnlMode.Controls.Add(Me.lblTargetMode)
        Me.pnlMode.Controls.Add(Me.cbxTargetMode)
        Me.pnlMode.Location = New System.Drawing.Point(8, 184)
        Me.pnlMode.Name = "pnlMode"
        Me.pnlMode.Size = New System.Drawing.Size(680, 96)
        Me.pnlMode.TabIndex = 10
        '
        'lblMode
        '
        Me.lblMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(8, 8)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(300, 20)
        Me.lblMode.TabIndex = 11
        '
        'lblActualMode
        '
        Me.lblActualMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActualMode.Location = New System.Drawing.Point(8, 36)
        Me.lblActualMode.Name = "lblActualMode"
        Me.lblActualMode.Size = New System.Drawing.Size(150, 20)
        Me.lblActualMode.TabIndex = 12
        '
        'cbxActualMode
        '
        Me.cbxActualMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxActualMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxActualMode.Enabled = False
        Me.cbxActualMode.Location = New System.Drawing.Point(168, 34)
        Me.cbxActualMode.Name = "cbxActualMode"
        Me.cbxActualMode.Size = New System.Drawing.Size(180, 23)
        Me.cbxActualMode.TabIndex = 13
        '
        'lblTargetMode
        '
        Me.lblTargetMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTargetMode.Location = New System.Drawing.Point(8, 66)
        Me.lblTargetMode.Name = "lblTargetMode"
        Me.lblTargetMode.Size = New System.Drawing.Size(150, 20)
        Me.lblTargetMode.TabIndex = 14
        '
        'cbxTargetMode
        '
        Me.cbxTargetMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTargetMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTargetMode.Location = New System.Drawing.Point(168, 64)
        Me.cbxTargetMode.Name = "cbxTargetMode"
        Me.cbxTargetMode.Size = New System.Drawing.Size(180, 23)
        Me.cbxTargetMode.TabIndex = 15
        '
        'btnWriteRead
        '
        Me.btnWriteRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWriteRead.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnWriteRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWriteRead.Location = New System.Drawing.Point(40, 711)
        Me.btnWriteRead.Name = "btnWriteRead"
        Me.btnWriteRead.ParentBackColorWhite = False
        Me.btnWriteRead.Size = New System.Drawing.Size(216, 24)
        Me.btnWriteRead.TabIndex = 16
        Me.btnWriteRead.TranslatorKey = Nothing
        Me.btnWriteRead.UseVisualStyleBackColor = False
        '
        'btnRead
        '
        Me.btnRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRead.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(308, 711)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.ParentBackColorWhite = False
        Me.btnRead.Size = New System.Drawing.Size(136, 24)
        Me.btnRead.TabIndex = 17
        Me.btnRead.TranslatorKey = Nothing
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'btnWrite
        '
        Me.btnWrite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWrite.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnWrite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(452, 711)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.ParentBackColorWhite = False
        Me.btnWrite.Size = New System.Drawing.Size(136, 24)
        Me.btnWrite.TabIndex = 18
        Me.btnWrite.TranslatorKey = Nothing
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 680)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(696, 80)
        Me.Label2.TabIndex = 19
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CSimulation_TOT
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 500)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.pnlOUT)
        Me.Controls.Add(Me.pnlMode)
        Me.Controls.Add(Me.btnWriteRead)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.Label2)
        Me.Name = "CSimulation_TOT"
        Me.Size = New System.Drawing.Size(696, 760)
        Me.pnlOUT.ResumeLayout(False)
        Me.pnlMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
