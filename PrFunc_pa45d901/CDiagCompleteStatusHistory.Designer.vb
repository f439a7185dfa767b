<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CDiagCompleteStatusHistory
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnResetMarkedFlags As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents FG_Complete_History As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnResetAllFlags As JALDETO.GUI.Controls.CJaldetoButton

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FG_Complete_History = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnResetAllFlags = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnResetMarkedFlags = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnUpdate = New JALDETO.GUI.Controls.CJaldetoButton
        CType(Me.FG_Complete_History, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblHeader.Size = New System.Drawing.Size(784, 32)
        Me.lblHeader.TabIndex = 26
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
        Me.Label2.TabIndex = 37
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FG_Complete_History
        '
        Me.FG_Complete_History.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FG_Complete_History.AutoResize = False
        Me.FG_Complete_History.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:500;AllowSorting:False;Caption:""Name"";AllowDragging:F" & _
            "alse;AllowMerging:True;AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:100;AllowSorting:False;Capti" & _
            "on:""Value"";AllowDragging:False;AllowResizing:False;AllowMerging:True;AllowEditing:" & _
            "False;Style:""DataType:System.Boolean;TextAlign:LeftCenter;ImageAlign:CenterCenter" & _
            ";"";}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.FG_Complete_History.ExtendLastCol = True
        Me.FG_Complete_History.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Complete_History.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_Complete_History.Location = New System.Drawing.Point(32, 64)
        Me.FG_Complete_History.Name = "FG_Complete_History"
        Me.FG_Complete_History.Rows.Count = 29
        Me.FG_Complete_History.Rows.DefaultSize = 18
        Me.FG_Complete_History.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FG_Complete_History.Size = New System.Drawing.Size(624, 592)
        Me.FG_Complete_History.StyleInfo = "Normal{Font:Arial, 9pt;}" & Global.Microsoft.VisualBasic.ChrW(9) & "Alternate{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;BackgroundImageLayout:Hide;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Focus{}" & Global.Microsoft.VisualBasic.ChrW(9) & "Editor{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Search{BackColor:Highlight;ForeColor:HighlightText;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Frozen{BackColor:Beige;}" & Global.Microsoft.VisualBasic.ChrW(9) & "NewRow{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "SelectedColumnHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & "SelectedRowHeader{}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "GrandTotal{BackColor:Black;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.FG_Complete_History.TabIndex = 38
        '
        'btnResetAllFlags
        '
        Me.btnResetAllFlags.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResetAllFlags.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnResetAllFlags.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnResetAllFlags.Location = New System.Drawing.Point(449, 711)
        Me.btnResetAllFlags.Name = "btnResetAllFlags"
        Me.btnResetAllFlags.ParentBackColorWhite = False
        Me.btnResetAllFlags.Size = New System.Drawing.Size(144, 24)
        Me.btnResetAllFlags.TabIndex = 41
        Me.btnResetAllFlags.Text = "Reset All"
        Me.btnResetAllFlags.TranslatorKey = Nothing
        '
        'btnResetMarkedFlags
        '
        Me.btnResetMarkedFlags.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResetMarkedFlags.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnResetMarkedFlags.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnResetMarkedFlags.Location = New System.Drawing.Point(271, 711)
        Me.btnResetMarkedFlags.Name = "btnResetMarkedFlags"
        Me.btnResetMarkedFlags.ParentBackColorWhite = False
        Me.btnResetMarkedFlags.Size = New System.Drawing.Size(144, 24)
        Me.btnResetMarkedFlags.TabIndex = 40
        Me.btnResetMarkedFlags.Text = "Reset Marked"
        Me.btnResetMarkedFlags.TranslatorKey = Nothing
        Me.btnResetMarkedFlags.Visible = False
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnUpdate.Location = New System.Drawing.Point(93, 711)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.ParentBackColorWhite = False
        Me.btnUpdate.Size = New System.Drawing.Size(144, 24)
        Me.btnUpdate.TabIndex = 39
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.TranslatorKey = Nothing
        '
        'CDiagCompleteStatusHistory
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 500)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.btnResetAllFlags)
        Me.Controls.Add(Me.btnResetMarkedFlags)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.FG_Complete_History)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.Label2)
        Me.Name = "CDiagCompleteStatusHistory"
        Me.Size = New System.Drawing.Size(696, 760)
        CType(Me.FG_Complete_History, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
