<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CShowBMCP
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents pnlBMCP As System.Windows.Forms.Panel
    Friend WithEvents lblUserPrmData As System.Windows.Forms.Label
    Friend WithEvents txtUserPrmData As System.Windows.Forms.TextBox
    Friend WithEvents lblStatusMode As System.Windows.Forms.Label
    Friend WithEvents lblStatusModeValue As System.Windows.Forms.Label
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
        Me.pnlBMCP = New System.Windows.Forms.Panel
        Me.lblUserPrmData = New System.Windows.Forms.Label
        Me.txtUserPrmData = New System.Windows.Forms.TextBox
        Me.lblStatusMode = New System.Windows.Forms.Label
        Me.lblStatusModeValue = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlBMCP.SuspendLayout()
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
        'pnlBMCP
        '
        Me.pnlBMCP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBMCP.Controls.Add(Me.lblUserPrmData)
        Me.pnlBMCP.Controls.Add(Me.txtUserPrmData)
        Me.pnlBMCP.Controls.Add(Me.lblStatusMode)
        Me.pnlBMCP.Controls.Add(Me.lblStatusModeValue)
        Me.pnlBMCP.Location = New System.Drawing.Point(8, 48)
        Me.pnlBMCP.Name = "pnlBMCP"
        Me.pnlBMCP.Size = New System.Drawing.Size(680, 100)
        Me.pnlBMCP.TabIndex = 1
        '
        'lblUserPrmData
        '
        Me.lblUserPrmData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserPrmData.Location = New System.Drawing.Point(8, 12)
        Me.lblUserPrmData.Name = "lblUserPrmData"
        Me.lblUserPrmData.Size = New System.Drawing.Size(200, 20)
        Me.lblUserPrmData.TabIndex = 2
        '
        'txtUserPrmData
        '
        Me.txtUserPrmData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserPrmData.ReadOnly = True
        Me.txtUserPrmData.Location = New System.Drawing.Point(218, 10)
        Me.txtUserPrmData.Name = "txtUserPrmData"
        Me.txtUserPrmData.Size = New System.Drawing.Size(450, 21)
        Me.txtUserPrmData.TabIndex = 3
        '
        'lblStatusMode
        '
        Me.lblStatusMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusMode.Location = New System.Drawing.Point(8, 46)
        Me.lblStatusMode.Name = "lblStatusMode"
        Me.lblStatusMode.Size = New System.Drawing.Size(200, 20)
        Me.lblStatusMode.TabIndex = 4
        '
        'lblStatusModeValue
        '
        Me.lblStatusModeValue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusModeValue.Location = New System.Drawing.Point(218, 46)
        Me.lblStatusModeValue.Name = "lblStatusModeValue"
        Me.lblStatusModeValue.Size = New System.Drawing.Size(450, 20)
        Me.lblStatusModeValue.TabIndex = 5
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
        Me.Label2.TabIndex = 6
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CShowBMCP
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 500)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.pnlBMCP)
        Me.Controls.Add(Me.Label2)
        Me.Name = "CShowBMCP"
        Me.Size = New System.Drawing.Size(696, 760)
        Me.pnlBMCP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
