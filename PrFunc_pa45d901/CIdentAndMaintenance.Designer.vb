<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CIdentAndMaintenance
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents FG_Ident As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnUpdate As JALDETO.GUI.Controls.CJaldetoButton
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
        Me.FG_Ident = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnUpdate = New JALDETO.GUI.Controls.CJaldetoButton
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.FG_Ident, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'FG_Ident
        '
        Me.FG_Ident.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FG_Ident.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Ident.AllowEditing = False
        Me.FG_Ident.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:300;AllowSorting:False;Caption:""Name"";AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:300;AllowSorting:False;Caption:""Value"";AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FG_Ident.ExtendLastCol = True
        Me.FG_Ident.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_Ident.Rows.DefaultSize = 18
        Me.FG_Ident.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FG_Ident.Location = New System.Drawing.Point(46, 48)
        Me.FG_Ident.Name = "FG_Ident"
        Me.FG_Ident.Size = New System.Drawing.Size(600, 560)
        Me.FG_Ident.TabIndex = 1
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.Location = New System.Drawing.Point(93, 711)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.ParentBackColorWhite = False
        Me.btnUpdate.Size = New System.Drawing.Size(144, 24)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.TranslatorKey = Nothing
        Me.btnUpdate.UseVisualStyleBackColor = False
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
        Me.Label2.TabIndex = 3
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CIdentAndMaintenance
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 500)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.FG_Ident)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.Label2)
        Me.Name = "CIdentAndMaintenance"
        Me.Size = New System.Drawing.Size(696, 760)
        CType(Me.FG_Ident, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
