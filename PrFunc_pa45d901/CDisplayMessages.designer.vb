<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CDisplayMessages
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FG_Table = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblMessages = New System.Windows.Forms.Label
        Me.cbxCyclicUpdate = New System.Windows.Forms.CheckBox
        Me.CJaldetoButton1 = New JALDETO.GUI.Controls.CJaldetoButton
        CType(Me.FG_Table, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FG_Table
        '
        Me.FG_Table.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                    Or System.Windows.Forms.AnchorStyles.Left) _
                                   Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FG_Table.ColumnInfo = "1,0,0,0,0,90,Columns:0{AllowDragging:False;AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FG_Table.ExtendLastCol = True
        Me.FG_Table.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Table.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_Table.Location = New System.Drawing.Point(46, 64)
        Me.FG_Table.Name = "FG_Table"
        Me.FG_Table.Rows.Count = 100
        Me.FG_Table.Rows.DefaultSize = 18
        Me.FG_Table.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FG_Table.Size = New System.Drawing.Size(498, 274)
        Me.FG_Table.StyleInfo = "Normal{Font:Arial, 9pt;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Alternate{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat," & _
                                "1,ControlDark,Both;BackgroundImageLayout:Hide;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Focus{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Editor{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Sear" & _
                                "ch{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Beige;}" & Global.Microsoft.VisualBasic.ChrW(9) & "NewRow{}" & Global.Microsoft.VisualBasic.ChrW(9) & "EmptyArea{BackColor:AppWorkspac" & _
                                "e;Border:Flat,1,ControlDarkDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedColumnHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedRowHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "GrandTotal{BackColor" & _
                                ":Black;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:ControlDarkDark;ForeColor:Whi" & _
                                "te;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FG_Table.TabIndex = 0
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(600, 32)
        Me.lblHeader.TabIndex = 16
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 360)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(600, 80)
        Me.Label2.TabIndex = 17
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMessages
        '
        Me.lblMessages.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessages.Location = New System.Drawing.Point(46, 41)
        Me.lblMessages.Name = "lblMessages"
        Me.lblMessages.Size = New System.Drawing.Size(392, 17)
        Me.lblMessages.TabIndex = 20
        Me.lblMessages.Text = "Label1"
        '
        'cbxCyclicUpdate
        '
        Me.cbxCyclicUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxCyclicUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cbxCyclicUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxCyclicUpdate.Location = New System.Drawing.Point(124, 395)
        Me.cbxCyclicUpdate.Name = "cbxCyclicUpdate"
        Me.cbxCyclicUpdate.Size = New System.Drawing.Size(250, 21)
        Me.cbxCyclicUpdate.TabIndex = 22
        Me.cbxCyclicUpdate.Text = "Cyclic update"
        '
        'CJaldetoButton1
        '
        Me.CJaldetoButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CJaldetoButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.CJaldetoButton1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CJaldetoButton1.Location = New System.Drawing.Point(384, 392)
        Me.CJaldetoButton1.Name = "CJaldetoButton1"
        Me.CJaldetoButton1.ParentBackColorWhite = False
        Me.CJaldetoButton1.Size = New System.Drawing.Size(144, 24)
        Me.CJaldetoButton1.TabIndex = 23
        Me.CJaldetoButton1.Text = "Update"
        Me.CJaldetoButton1.TranslatorKey = Nothing
        '
        'CDisplayMessages
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.cbxCyclicUpdate)
        Me.Controls.Add(Me.lblMessages)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.FG_Table)
        Me.Controls.Add(Me.CJaldetoButton1)
        Me.Name = "CDisplayMessages"
        Me.Size = New System.Drawing.Size(600, 440)
        CType(Me.FG_Table, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxCyclicUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents CJaldetoButton1 As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents FG_Table As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblMessages As System.Windows.Forms.Label
End Class
