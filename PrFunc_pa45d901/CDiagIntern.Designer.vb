<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CDiagIntern
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblStdDiag As System.Windows.Forms.Label
    Friend WithEvents lblDiagExt As System.Windows.Forms.Label
    Friend WithEvents FG_Std As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FG_Ext As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cbxCyclicUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents CJaldetoButton1 As JALDETO.GUI.Controls.CJaldetoButton
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Hinweis: Die folgende Prozedur ist für den Windows Form Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FG_Std = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FG_Ext = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblStdDiag = New System.Windows.Forms.Label
        Me.lblDiagExt = New System.Windows.Forms.Label
        Me.cbxCyclicUpdate = New System.Windows.Forms.CheckBox
        Me.CJaldetoButton1 = New JALDETO.GUI.Controls.CJaldetoButton
        CType(Me.FG_Std, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FG_Ext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FG_Std
        '
        Me.FG_Std.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FG_Std.AutoResize = False
        Me.FG_Std.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:500;AllowSorting:False;Caption:""Name"";AllowDraggin" & _
            "g:False;AllowMerging:True;AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:100;AllowSorting:False;Caption:""Value"";AllowDragging:False;A" & _
            "llowResizing:False;AllowMerging:True;AllowEditing:False;Style:""DataType:System." & _
            "Boolean;TextAlign:LeftCenter;ImageAlign:CenterCenter;""" & _
            ";}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.FG_Std.ExtendLastCol = True
        Me.FG_Std.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Std.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_Std.Location = New System.Drawing.Point(46, 64)
        Me.FG_Std.Name = "FG_Std"
        Me.FG_Std.Rows.DefaultSize = 18
        Me.FG_Std.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FG_Std.Size = New System.Drawing.Size(600, 40)
        Me.FG_Std.StyleInfo = "Normal{Font:Arial, 9pt;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Alternate{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;BackgroundImageLayout:Hide;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Focus{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Editor{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Search{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Beige;}" & Global.Microsoft.VisualBasic.ChrW(9) & "NewRow{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedColumnHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedRowHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FG_Std.TabIndex = 0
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
        Me.lblHeader.TabIndex = 16
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.Label2.TabIndex = 17
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FG_Ext
        '
        Me.FG_Ext.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FG_Ext.AutoResize = False
        Me.FG_Ext.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:500;AllowSorting:False;Caption:""Name"";AllowDraggin" & _
            "g:False;AllowResizing:False;AllowMerging:True;AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:100;AllowSorting:False;Caption:""Value"";AllowD" & _
            "ragging:False;AllowResizing:False;AllowMerging:True;AllowEditing:False;Style:""Da" & _
            "taType:System.Boolean;TextAlign:LeftCenter;ImageAlign:CenterCenter;""" & _
            ";}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.FG_Ext.ExtendLastCol = True
        Me.FG_Ext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Ext.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_Ext.Location = New System.Drawing.Point(46, 136)
        Me.FG_Ext.Name = "FG_Ext"
        Me.FG_Ext.Rows.Count = 29
        Me.FG_Ext.Rows.DefaultSize = 18
        Me.FG_Ext.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FG_Ext.Size = New System.Drawing.Size(600, 456)
        Me.FG_Ext.StyleInfo = "Normal{Font:Arial, 9pt;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Alternate{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;BackgroundImageLayout:Hide;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Focus{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Editor{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Search{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Frozen{BackColor:Beige;}" & Global.Microsoft.VisualBasic.ChrW(9) & "NewRow{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedColumnHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedRowHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FG_Ext.TabIndex = 19
        '
        'lblStdDiag
        '
        Me.lblStdDiag.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStdDiag.Location = New System.Drawing.Point(46, 41)
        Me.lblStdDiag.Name = "lblStdDiag"
        Me.lblStdDiag.Size = New System.Drawing.Size(392, 17)
        Me.lblStdDiag.TabIndex = 20
        Me.lblStdDiag.Text = "Label1"
        '
        'lblDiagExt
        '
        Me.lblDiagExt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagExt.Location = New System.Drawing.Point(46, 117)
        Me.lblDiagExt.Name = "lblDiagExt"
        Me.lblDiagExt.Size = New System.Drawing.Size(392, 17)
        Me.lblDiagExt.TabIndex = 21
        Me.lblDiagExt.Text = "Label1"
        '
        'cbxCyclicUpdate
        '
        Me.cbxCyclicUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxCyclicUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cbxCyclicUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxCyclicUpdate.Location = New System.Drawing.Point(124, 715)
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
        Me.CJaldetoButton1.Location = New System.Drawing.Point(384, 712)
        Me.CJaldetoButton1.Name = "CJaldetoButton1"
        Me.CJaldetoButton1.ParentBackColorWhite = False
        Me.CJaldetoButton1.Size = New System.Drawing.Size(144, 24)
        Me.CJaldetoButton1.TabIndex = 23
        Me.CJaldetoButton1.Text = "Update"
        Me.CJaldetoButton1.TranslatorKey = Nothing
        '
        'CDiagIntern
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 500)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.cbxCyclicUpdate)
        Me.Controls.Add(Me.lblDiagExt)
        Me.Controls.Add(Me.lblStdDiag)
        Me.Controls.Add(Me.FG_Ext)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.FG_Std)
        Me.Controls.Add(Me.CJaldetoButton1)
        Me.Name = "CDiagIntern"
        Me.Size = New System.Drawing.Size(696, 760)
        CType(Me.FG_Std, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FG_Ext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
