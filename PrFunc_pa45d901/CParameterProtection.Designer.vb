<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CParameterProtection
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents pnlProtection As System.Windows.Forms.Panel
    Friend WithEvents lblLocked As System.Windows.Forms.Label
    Friend WithEvents lblLockedState As System.Windows.Forms.Label
    Friend WithEvents lblPasswordProtection As System.Windows.Forms.Label
    Friend WithEvents lblPasswordProtectionState As System.Windows.Forms.Label
    Friend WithEvents lblAccessLevel As System.Windows.Forms.Label
    Friend WithEvents lblAccessLevelValue As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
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
        Me.pnlProtection = New System.Windows.Forms.Panel
        Me.lblLocked = New System.Windows.Forms.Label
        Me.lblLockedState = New System.Windows.Forms.Label
        Me.lblPasswordProtection = New System.Windows.Forms.Label
        Me.lblPasswordProtectionState = New System.Windows.Forms.Label
        Me.lblAccessLevel = New System.Windows.Forms.Label
        Me.lblAccessLevelValue = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.btnRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnWrite = New JALDETO.GUI.Controls.CJaldetoButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlProtection.SuspendLayout()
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
        'pnlProtection
        '
        Me.pnlProtection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProtection.Controls.Add(Me.lblLocked)
        Me.pnlProtection.Controls.Add(Me.lblLockedState)
        Me.pnlProtection.Controls.Add(Me.lblPasswordProtection)
        Me.pnlProtection.Controls.Add(Me.lblPasswordProtectionState)
        Me.pnlProtection.Controls.Add(Me.lblAccessLevel)
        Me.pnlProtection.Controls.Add(Me.lblAccessLevelValue)
        Me.pnlProtection.Controls.Add(Me.lblPassword)
        Me.pnlProtection.Controls.Add(Me.txtPassword)
        Me.pnlProtection.Location = New System.Drawing.Point(8, 48)
        Me.pnlProtection.Name = "pnlProtection"
        Me.pnlProtection.Size = New System.Drawing.Size(680, 160)
        Me.pnlProtection.TabIndex = 1
        '
        'lblLocked
        '
        Me.lblLocked.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocked.Location = New System.Drawing.Point(8, 12)
        Me.lblLocked.Name = "lblLocked"
        Me.lblLocked.Size = New System.Drawing.Size(250, 20)
        Me.lblLocked.TabIndex = 2
        '
        'lblLockedState
        '
        Me.lblLockedState.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLockedState.Location = New System.Drawing.Point(268, 12)
        Me.lblLockedState.Name = "lblLockedState"
        Me.lblLockedState.Size = New System.Drawing.Size(250, 20)
        Me.lblLockedState.TabIndex = 3
        '
        'lblPasswordProtection
        '
        Me.lblPasswordProtection.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPasswordProtection.Location = New System.Drawing.Point(8, 42)
        Me.lblPasswordProtection.Name = "lblPasswordProtection"
        Me.lblPasswordProtection.Size = New System.Drawing.Size(250, 20)
        Me.lblPasswordProtection.TabIndex = 4
        '
        'lblPasswordProtectionState
        '
        Me.lblPasswordProtectionState.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPasswordProtectionState.Location = New System.Drawing.Point(268, 42)
        Me.lblPasswordProtectionState.Name = "lblPasswordProtectionState"
        Me.lblPasswordProtectionState.Size = New System.Drawing.Size(250, 20)
        Me.lblPasswordProtectionState.TabIndex = 5
        '
        'lblAccessLevel
        '
        Me.lblAccessLevel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccessLevel.Location = New System.Drawing.Point(8, 72)
        Me.lblAccessLevel.Name = "lblAccessLevel"
        Me.lblAccessLevel.Size = New System.Drawing.Size(250, 20)
        Me.lblAccessLevel.TabIndex = 6
        '
        'lblAccessLevelValue
        '
        Me.lblAccessLevelValue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccessLevelValue.Location = New System.Drawing.Point(268, 72)
        Me.lblAccessLevelValue.Name = "lblAccessLevelValue"
        Me.lblAccessLevelValue.Size = New System.Drawing.Size(250, 20)
        Me.lblAccessLevelValue.TabIndex = 7
        '
        'lblPassword
        '
        Me.lblPassword.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(8, 112)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(250, 20)
        Me.lblPassword.TabIndex = 8
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(268, 110)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(180, 21)
        Me.txtPassword.TabIndex = 9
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
        Me.btnRead.TabIndex = 10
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
        Me.btnWrite.TabIndex = 11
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
        Me.Label2.TabIndex = 12
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CParameterProtection
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 500)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.pnlProtection)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.Label2)
        Me.Name = "CParameterProtection"
        Me.Size = New System.Drawing.Size(696, 760)
        Me.pnlProtection.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
