<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CDiagCompleteStatus
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'Er überschreibt den Löschvorgang der Form.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents cbxCyclicUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FG_Complete As C1.Win.C1FlexGrid.C1FlexGrid

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.cbxCyclicUpdate = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.FG_Complete = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.FG_Complete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(696, 32)
        Me.lblHeader.TabIndex = 18
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxCyclicUpdate
        '
        Me.cbxCyclicUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxCyclicUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cbxCyclicUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbxCyclicUpdate.Location = New System.Drawing.Point(124, 709)
        Me.cbxCyclicUpdate.Name = "cbxCyclicUpdate"
        Me.cbxCyclicUpdate.Size = New System.Drawing.Size(250, 24)
        Me.cbxCyclicUpdate.TabIndex = 21
        Me.cbxCyclicUpdate.Text = "Cyclic Update"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 680)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(696, 80)
        Me.Label2.TabIndex = 20
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FG_Complete
        '
        Me.FG_Complete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FG_Complete.AutoResize = False
        Me.FG_Complete.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:500;AllowSorting:False;Caption:""Name"";AllowDragging" & _
            ":False;AllowMerging:True;AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:100;AllowSorting" & _
            ":False;Caption:""Value"";AllowDragging:False;AllowResizing:False;AllowMerging:True;A" & _
            "llowEditing:False;Style:""DataType:System.Boolean;TextAlign:LeftCenter;ImageAlign:" & _
            "CenterCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.FG_Complete.ExtendLastCol = True
        Me.FG_Complete.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Complete.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_Complete.Location = New System.Drawing.Point(32, 64)
        Me.FG_Complete.Name = "FG_Complete"
        Me.FG_Complete.Rows.Count = 29
        Me.FG_Complete.Rows.DefaultSize = 18
        Me.FG_Complete.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FG_Complete.Size = New System.Drawing.Size(624, 592)
        Me.FG_Complete.StyleInfo = "Normal{Font:Arial, 9pt;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Alternate{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Fixed{BackColor:Control;ForeColor:" & _
            "ControlText;Border:Flat,1,ControlDark,Both;BackgroundImageLayout:Hide;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Highlight{BackColor:" & _
            "Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Focus{}" & _
            Global.Microsoft.VisualBasic.ChrW(9) & "Editor{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Search{BackColor:Highlight;ForeColor:HighlightText;}" & _
            Global.Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Beige;}" & Global.Microsoft.VisualBasic.ChrW(9) & "NewRow{}" & _
            Global.Microsoft.VisualBasic.ChrW(9) & "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,Contro" & _
            "lDarkDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedColumnHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedRowHeader" & _
            "{}" & Global.Microsoft.VisualBasic.ChrW(9) & "GrandTotal{BackColor:Black;ForeColor:White;}" & _
            Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal0{B" & _
            "ackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & _
            Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & _
            Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal3{BackColor:ControlDarkD" & _
            "ark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & _
            Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal5{BackColor:ControlDarkDark;Fo" & _
            "reColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.FG_Complete.TabIndex = 22
        '
        'CDiagCompleteStatus
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 500)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.cbxCyclicUpdate)
        Me.Controls.Add(Me.FG_Complete)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.Label2)
        Me.Name = "CDiagCompleteStatus"
        Me.Size = New System.Drawing.Size(696, 760)
        CType(Me.FG_Complete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
