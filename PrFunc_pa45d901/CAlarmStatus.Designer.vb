Partial Class CAlarmStatus
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxCyclicUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents FG_AlarmSum As C1.Win.C1FlexGrid.C1FlexGrid
    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbxCyclicUpdate = New System.Windows.Forms.CheckBox
        Me.FG_AlarmSum = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.FG_AlarmSum, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblHeader.TabIndex = 17
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 200)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(696, 80)
        Me.Label2.TabIndex = 18
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxCyclicUpdate
        '
        Me.cbxCyclicUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxCyclicUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cbxCyclicUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbxCyclicUpdate.Location = New System.Drawing.Point(124, 228)
        Me.cbxCyclicUpdate.Name = "cbxCyclicUpdate"
        Me.cbxCyclicUpdate.Size = New System.Drawing.Size(250, 24)
        Me.cbxCyclicUpdate.TabIndex = 19
        Me.cbxCyclicUpdate.Text = "Cyclic Update"
        '
        'FG_AlarmSum
        '
        Me.FG_AlarmSum.AllowEditing = False
        Me.FG_AlarmSum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FG_AlarmSum.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FG_AlarmSum.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:400;AllowSorting:False;Caption:""Alarm Type"";AllowDr" & _
            "agging:False;AllowEditing:False;Style:""DataType:System.String;TextAlign:LeftCent" & _
            "er;ImageAlign:CenterCenter;"";}" & vbTab & "1{Width:203;AllowSorting:False;Caption:""Current St" & _
            "ate"";AllowDragging:False;AllowEditing:False;Style:""DataType:System.Boolean;Tex" & _
            "tAlign:CenterCenter;ImageAlign:CenterCenter;"";}" & vbTab
        Me.FG_AlarmSum.ExtendLastCol = True
        Me.FG_AlarmSum.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_AlarmSum.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_AlarmSum.Location = New System.Drawing.Point(46, 78)
        Me.FG_AlarmSum.Name = "FG_AlarmSum"
        Me.FG_AlarmSum.Rows.Count = 2
        Me.FG_AlarmSum.Rows.DefaultSize = 18
        Me.FG_AlarmSum.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FG_AlarmSum.Size = New System.Drawing.Size(600, 38)
        Me.FG_AlarmSum.StyleInfo = "Normal{Font:Arial, 9pt;}" & vbTab & "Alternate{}" & vbTab & "Fixed{BackColor:Control;ForeColor:ControlTe" & _
            "xt;Border:Flat,1,ControlDark,Both;BackgroundImageLayout:Hide;}" & vbTab & "Highlight{Back" & _
            "Color:Highlight;ForeColor:HighlightText;}" & vbTab & "Focus{}" & vbTab & "Editor{}" & vbTab & "Search{BackColor:High" & _
            "light;ForeColor:HighlightText;}" & vbTab & "Frozen{BackColor:Beige;}" & vbTab & "NewRow{}" & vbTab & "EmptyArea{BackC" & _
            "olor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & "SelectedColumnHeader{}" & vbTab & "Selec" & _
            "tedRowHeader{}" & vbTab & "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & "Subtotal0{BackColor:Cont" & _
            "rolDarkDark;ForeColor:White;}" & vbTab & "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & _
            vbTab & "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal3{BackColor:Control" & _
            "DarkDark;ForeColor:White;}" & vbTab & "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Sub" & _
            "total5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab
        Me.FG_AlarmSum.TabIndex = 25
        '
        'CAlarmStatus
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 280)
        Me.Controls.Add(Me.cbxCyclicUpdate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.FG_AlarmSum)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "CAlarmStatus"
        Me.Size = New System.Drawing.Size(696, 280)
        CType(Me.FG_AlarmSum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
