<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSimulation_AI
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnRead = New JALDETO.GUI.Controls.CJaldetoButton()
        Me.btnWrite = New JALDETO.GUI.Controls.CJaldetoButton()
        Me.pnlSim = New System.Windows.Forms.Panel()
        Me.cbxSimEnable = New System.Windows.Forms.ComboBox()
        Me.lblSimEnable = New System.Windows.Forms.Label()
        Me.lblSimulationData = New System.Windows.Forms.Label()
        Me.cbxSimStatus = New System.Windows.Forms.ComboBox()
        Me.lblSimStatus = New System.Windows.Forms.Label()
        Me.cbxSimQuality = New System.Windows.Forms.ComboBox()
        Me.lblSimQuality = New System.Windows.Forms.Label()
        Me.lblSimValUnit = New System.Windows.Forms.Label()
        Me.txtSimVal = New System.Windows.Forms.TextBox()
        Me.lblSimVal = New System.Windows.Forms.Label()
        Me.pnlTrB = New System.Windows.Forms.Panel()
        Me.lblTransducerBlockData = New System.Windows.Forms.Label()
        Me.cbxTrbStatus = New System.Windows.Forms.ComboBox()
        Me.lblTrbStatus = New System.Windows.Forms.Label()
        Me.cbxTrbQuality = New System.Windows.Forms.ComboBox()
        Me.lblTrbQuality = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTrbValue = New System.Windows.Forms.TextBox()
        Me.lblTrbValue = New System.Windows.Forms.Label()
        Me.pnlAI_OUT = New System.Windows.Forms.Panel()
        Me.lblAI_OUT = New System.Windows.Forms.Label()
        Me.cbxAI_OUT_Status = New System.Windows.Forms.ComboBox()
        Me.lblAI_OUT_Status = New System.Windows.Forms.Label()
        Me.cbxAI_OUT_Quality = New System.Windows.Forms.ComboBox()
        Me.lblAI_OUT_Quality = New System.Windows.Forms.Label()
        Me.lblAI_OUT_Unit = New System.Windows.Forms.Label()
        Me.txtAI_OUT_Val = New System.Windows.Forms.TextBox()
        Me.lblAI_OUT_Val = New System.Windows.Forms.Label()
        Me.btnWriteRead = New JALDETO.GUI.Controls.CJaldetoButton()
        Me.pnlAI_Config = New System.Windows.Forms.Panel()
        Me.lblFailSafeVal_Unit = New System.Windows.Forms.Label()
        Me.txtFailSafeVal = New System.Windows.Forms.TextBox()
        Me.lblFailSafeVal = New System.Windows.Forms.Label()
        Me.cbxFailSafeMode = New System.Windows.Forms.ComboBox()
        Me.lblFailSafeMode = New System.Windows.Forms.Label()
        Me.lblFailSafe = New System.Windows.Forms.Label()
        Me.lblAI_Config = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.lblAlarm = New System.Windows.Forms.Label()
        Me.txtLoLoVal = New System.Windows.Forms.TextBox()
        Me.txtLoVal = New System.Windows.Forms.TextBox()
        Me.lblLo_Unit = New System.Windows.Forms.Label()
        Me.txtHiVal = New System.Windows.Forms.TextBox()
        Me.lblLoLim = New System.Windows.Forms.Label()
        Me.lblLimits = New System.Windows.Forms.Label()
        Me.lblHiHi_Unit = New System.Windows.Forms.Label()
        Me.txtHiHiVal = New System.Windows.Forms.TextBox()
        Me.lblHiLim = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtOUTScale_100 = New System.Windows.Forms.TextBox()
        Me.lblOUTScale_Unit = New System.Windows.Forms.Label()
        Me.txtOUTScale_0 = New System.Windows.Forms.TextBox()
        Me.lblOUTScale = New System.Windows.Forms.Label()
        Me.lbl_100 = New System.Windows.Forms.Label()
        Me.lbl_0 = New System.Windows.Forms.Label()
        Me.lblScaling = New System.Windows.Forms.Label()
        Me.txtPVScale_100 = New System.Windows.Forms.TextBox()
        Me.lblPVScale_Unit = New System.Windows.Forms.Label()
        Me.txtPVScale_0 = New System.Windows.Forms.TextBox()
        Me.lblPVScale = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cbxAI_TargetMode = New System.Windows.Forms.ComboBox()
        Me.lblAI_TargetMode = New System.Windows.Forms.Label()
        Me.cbxAI_ActualMode = New System.Windows.Forms.ComboBox()
        Me.lblAI_ActualMode = New System.Windows.Forms.Label()
        Me.lblAI_Mode = New System.Windows.Forms.Label()
        Me.pnlSim.SuspendLayout()
        Me.pnlTrB.SuspendLayout()
        Me.pnlAI_OUT.SuspendLayout()
        Me.pnlAI_Config.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(225, Byte), CType(241, Byte))
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(736, 32)
        Me.lblHeader.TabIndex = 17
        Me.lblHeader.Text = "Simulation"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(225, Byte), CType(241, Byte))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 576)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(736, 80)
        Me.Label2.TabIndex = 18
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRead
        '
        Me.btnRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRead.BackColor = System.Drawing.Color.FromArgb(CType(230, Byte), CType(241, Byte), CType(250, Byte))
        Me.btnRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnRead.Location = New System.Drawing.Point(308, 600)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.ParentBackColorWhite = False
        Me.btnRead.Size = New System.Drawing.Size(137, 24)
        Me.btnRead.TabIndex = 19
        Me.btnRead.Text = "Read"
        Me.btnRead.TranslatorKey = Nothing
        '
        'btnWrite
        '
        Me.btnWrite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWrite.BackColor = System.Drawing.Color.FromArgb(CType(230, Byte), CType(241, Byte), CType(250, Byte))
        Me.btnWrite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(452, 600)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.ParentBackColorWhite = False
        Me.btnWrite.Size = New System.Drawing.Size(138, 24)
        Me.btnWrite.TabIndex = 20
        Me.btnWrite.Text = "Write"
        Me.btnWrite.TranslatorKey = Nothing
        '
        'pnlSim
        '
        Me.pnlSim.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSim.Controls.Add(Me.cbxSimEnable)
        Me.pnlSim.Controls.Add(Me.lblSimEnable)
        Me.pnlSim.Controls.Add(Me.lblSimulationData)
        Me.pnlSim.Controls.Add(Me.cbxSimStatus)
        Me.pnlSim.Controls.Add(Me.lblSimStatus)
        Me.pnlSim.Controls.Add(Me.cbxSimQuality)
        Me.pnlSim.Controls.Add(Me.lblSimQuality)
        Me.pnlSim.Controls.Add(Me.lblSimValUnit)
        Me.pnlSim.Controls.Add(Me.txtSimVal)
        Me.pnlSim.Controls.Add(Me.lblSimVal)
        Me.pnlSim.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlSim.Location = New System.Drawing.Point(8, 40)
        Me.pnlSim.Name = "pnlSim"
        Me.pnlSim.Size = New System.Drawing.Size(354, 160)
        Me.pnlSim.TabIndex = 21
        '
        'cbxSimEnable
        '
        Me.cbxSimEnable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSimEnable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxSimEnable.Location = New System.Drawing.Point(113, 125)
        Me.cbxSimEnable.Name = "cbxSimEnable"
        Me.cbxSimEnable.Size = New System.Drawing.Size(231, 23)
        Me.cbxSimEnable.TabIndex = 10
        '
        'lblSimEnable
        '
        Me.lblSimEnable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimEnable.Location = New System.Drawing.Point(8, 125)
        Me.lblSimEnable.Name = "lblSimEnable"
        Me.lblSimEnable.Size = New System.Drawing.Size(96, 16)
        Me.lblSimEnable.TabIndex = 9
        Me.lblSimEnable.Text = "Simulation"
        '
        'lblSimulationData
        '
        Me.lblSimulationData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblSimulationData.Location = New System.Drawing.Point(0, 9)
        Me.lblSimulationData.Name = "lblSimulationData"
        Me.lblSimulationData.Size = New System.Drawing.Size(304, 16)
        Me.lblSimulationData.TabIndex = 8
        Me.lblSimulationData.Text = "Simulation Data"
        Me.lblSimulationData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSimStatus
        '
        Me.cbxSimStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSimStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxSimStatus.Location = New System.Drawing.Point(113, 94)
        Me.cbxSimStatus.Name = "cbxSimStatus"
        Me.cbxSimStatus.Size = New System.Drawing.Size(231, 23)
        Me.cbxSimStatus.TabIndex = 6
        '
        'lblSimStatus
        '
        Me.lblSimStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimStatus.Location = New System.Drawing.Point(8, 94)
        Me.lblSimStatus.Name = "lblSimStatus"
        Me.lblSimStatus.Size = New System.Drawing.Size(96, 16)
        Me.lblSimStatus.TabIndex = 5
        Me.lblSimStatus.Text = "Status"
        '
        'cbxSimQuality
        '
        Me.cbxSimQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSimQuality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxSimQuality.Location = New System.Drawing.Point(113, 64)
        Me.cbxSimQuality.Name = "cbxSimQuality"
        Me.cbxSimQuality.Size = New System.Drawing.Size(231, 23)
        Me.cbxSimQuality.TabIndex = 4
        '
        'lblSimQuality
        '
        Me.lblSimQuality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimQuality.Location = New System.Drawing.Point(8, 64)
        Me.lblSimQuality.Name = "lblSimQuality"
        Me.lblSimQuality.Size = New System.Drawing.Size(96, 16)
        Me.lblSimQuality.TabIndex = 3
        Me.lblSimQuality.Text = "Quality"
        '
        'lblSimValUnit
        '
        Me.lblSimValUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimValUnit.Location = New System.Drawing.Point(241, 38)
        Me.lblSimValUnit.Name = "lblSimValUnit"
        Me.lblSimValUnit.Size = New System.Drawing.Size(96, 16)
        Me.lblSimValUnit.TabIndex = 2
        Me.lblSimValUnit.Text = "kg/min"
        '
        'txtSimVal
        '
        Me.txtSimVal.Location = New System.Drawing.Point(113, 37)
        Me.txtSimVal.Name = "txtSimVal"
        Me.txtSimVal.Size = New System.Drawing.Size(119, 21)
        Me.txtSimVal.TabIndex = 1
        Me.txtSimVal.Text = "12.345678"
        '
        'lblSimVal
        '
        Me.lblSimVal.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimVal.Location = New System.Drawing.Point(8, 37)
        Me.lblSimVal.Name = "lblSimVal"
        Me.lblSimVal.Size = New System.Drawing.Size(96, 16)
        Me.lblSimVal.TabIndex = 0
        Me.lblSimVal.Text = "Value"
        '
        'pnlTrB
        '
        Me.pnlTrB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrB.Controls.Add(Me.lblTransducerBlockData)
        Me.pnlTrB.Controls.Add(Me.cbxTrbStatus)
        Me.pnlTrB.Controls.Add(Me.lblTrbStatus)
        Me.pnlTrB.Controls.Add(Me.cbxTrbQuality)
        Me.pnlTrB.Controls.Add(Me.lblTrbQuality)
        Me.pnlTrB.Controls.Add(Me.Label5)
        Me.pnlTrB.Controls.Add(Me.txtTrbValue)
        Me.pnlTrB.Controls.Add(Me.lblTrbValue)
        Me.pnlTrB.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlTrB.Location = New System.Drawing.Point(9, 144)
        Me.pnlTrB.Name = "pnlTrB"
        Me.pnlTrB.Size = New System.Drawing.Size(296, 136)
        Me.pnlTrB.TabIndex = 22
        Me.pnlTrB.Visible = False
        '
        'lblTransducerBlockData
        '
        Me.lblTransducerBlockData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblTransducerBlockData.Location = New System.Drawing.Point(0, 9)
        Me.lblTransducerBlockData.Name = "lblTransducerBlockData"
        Me.lblTransducerBlockData.Size = New System.Drawing.Size(304, 16)
        Me.lblTransducerBlockData.TabIndex = 8
        Me.lblTransducerBlockData.Text = "Transducer Block Data"
        Me.lblTransducerBlockData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxTrbStatus
        '
        Me.cbxTrbStatus.Enabled = False
        Me.cbxTrbStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTrbStatus.Location = New System.Drawing.Point(113, 102)
        Me.cbxTrbStatus.Name = "cbxTrbStatus"
        Me.cbxTrbStatus.Size = New System.Drawing.Size(168, 23)
        Me.cbxTrbStatus.TabIndex = 6
        '
        'lblTrbStatus
        '
        Me.lblTrbStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrbStatus.Location = New System.Drawing.Point(8, 102)
        Me.lblTrbStatus.Name = "lblTrbStatus"
        Me.lblTrbStatus.Size = New System.Drawing.Size(96, 16)
        Me.lblTrbStatus.TabIndex = 5
        Me.lblTrbStatus.Text = "Status"
        '
        'cbxTrbQuality
        '
        Me.cbxTrbQuality.Enabled = False
        Me.cbxTrbQuality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTrbQuality.Location = New System.Drawing.Point(113, 72)
        Me.cbxTrbQuality.Name = "cbxTrbQuality"
        Me.cbxTrbQuality.Size = New System.Drawing.Size(168, 23)
        Me.cbxTrbQuality.TabIndex = 4
        '
        'lblTrbQuality
        '
        Me.lblTrbQuality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrbQuality.Location = New System.Drawing.Point(8, 72)
        Me.lblTrbQuality.Name = "lblTrbQuality"
        Me.lblTrbQuality.Size = New System.Drawing.Size(96, 16)
        Me.lblTrbQuality.TabIndex = 3
        Me.lblTrbQuality.Text = "Quality"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(195, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "kg/min"
        '
        'txtTrbValue
        '
        Me.txtTrbValue.Enabled = False
        Me.txtTrbValue.Location = New System.Drawing.Point(113, 45)
        Me.txtTrbValue.Name = "txtTrbValue"
        Me.txtTrbValue.Size = New System.Drawing.Size(71, 21)
        Me.txtTrbValue.TabIndex = 1
        Me.txtTrbValue.Text = "12.345678"
        '
        'lblTrbValue
        '
        Me.lblTrbValue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrbValue.Location = New System.Drawing.Point(8, 45)
        Me.lblTrbValue.Name = "lblTrbValue"
        Me.lblTrbValue.Size = New System.Drawing.Size(96, 16)
        Me.lblTrbValue.TabIndex = 0
        Me.lblTrbValue.Text = "Value"
        '
        'pnlAI_OUT
        '
        Me.pnlAI_OUT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAI_OUT.Controls.Add(Me.lblAI_OUT)
        Me.pnlAI_OUT.Controls.Add(Me.cbxAI_OUT_Status)
        Me.pnlAI_OUT.Controls.Add(Me.lblAI_OUT_Status)
        Me.pnlAI_OUT.Controls.Add(Me.cbxAI_OUT_Quality)
        Me.pnlAI_OUT.Controls.Add(Me.lblAI_OUT_Quality)
        Me.pnlAI_OUT.Controls.Add(Me.lblAI_OUT_Unit)
        Me.pnlAI_OUT.Controls.Add(Me.txtAI_OUT_Val)
        Me.pnlAI_OUT.Controls.Add(Me.lblAI_OUT_Val)
        Me.pnlAI_OUT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlAI_OUT.Location = New System.Drawing.Point(373, 40)
        Me.pnlAI_OUT.Name = "pnlAI_OUT"
        Me.pnlAI_OUT.Size = New System.Drawing.Size(354, 160)
        Me.pnlAI_OUT.TabIndex = 24
        '
        'lblAI_OUT
        '
        Me.lblAI_OUT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblAI_OUT.Location = New System.Drawing.Point(0, 9)
        Me.lblAI_OUT.Name = "lblAI_OUT"
        Me.lblAI_OUT.Size = New System.Drawing.Size(304, 16)
        Me.lblAI_OUT.TabIndex = 8
        Me.lblAI_OUT.Text = "Analog Input OUT"
        Me.lblAI_OUT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxAI_OUT_Status
        '
        Me.cbxAI_OUT_Status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAI_OUT_Status.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxAI_OUT_Status.Location = New System.Drawing.Point(113, 94)
        Me.cbxAI_OUT_Status.Name = "cbxAI_OUT_Status"
        Me.cbxAI_OUT_Status.Size = New System.Drawing.Size(231, 23)
        Me.cbxAI_OUT_Status.TabIndex = 6
        '
        'lblAI_OUT_Status
        '
        Me.lblAI_OUT_Status.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAI_OUT_Status.Location = New System.Drawing.Point(8, 95)
        Me.lblAI_OUT_Status.Name = "lblAI_OUT_Status"
        Me.lblAI_OUT_Status.Size = New System.Drawing.Size(96, 16)
        Me.lblAI_OUT_Status.TabIndex = 5
        Me.lblAI_OUT_Status.Text = "Status"
        '
        'cbxAI_OUT_Quality
        '
        Me.cbxAI_OUT_Quality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAI_OUT_Quality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxAI_OUT_Quality.Location = New System.Drawing.Point(113, 64)
        Me.cbxAI_OUT_Quality.Name = "cbxAI_OUT_Quality"
        Me.cbxAI_OUT_Quality.Size = New System.Drawing.Size(231, 23)
        Me.cbxAI_OUT_Quality.TabIndex = 4
        '
        'lblAI_OUT_Quality
        '
        Me.lblAI_OUT_Quality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAI_OUT_Quality.Location = New System.Drawing.Point(8, 65)
        Me.lblAI_OUT_Quality.Name = "lblAI_OUT_Quality"
        Me.lblAI_OUT_Quality.Size = New System.Drawing.Size(96, 16)
        Me.lblAI_OUT_Quality.TabIndex = 3
        Me.lblAI_OUT_Quality.Text = "Quality"
        '
        'lblAI_OUT_Unit
        '
        Me.lblAI_OUT_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAI_OUT_Unit.Location = New System.Drawing.Point(240, 39)
        Me.lblAI_OUT_Unit.Name = "lblAI_OUT_Unit"
        Me.lblAI_OUT_Unit.Size = New System.Drawing.Size(96, 16)
        Me.lblAI_OUT_Unit.TabIndex = 2
        Me.lblAI_OUT_Unit.Text = "kg/min"
        '
        'txtAI_OUT_Val
        '
        Me.txtAI_OUT_Val.Location = New System.Drawing.Point(113, 37)
        Me.txtAI_OUT_Val.Name = "txtAI_OUT_Val"
        Me.txtAI_OUT_Val.Size = New System.Drawing.Size(119, 21)
        Me.txtAI_OUT_Val.TabIndex = 1
        Me.txtAI_OUT_Val.Text = "12.345678"
        '
        'lblAI_OUT_Val
        '
        Me.lblAI_OUT_Val.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAI_OUT_Val.Location = New System.Drawing.Point(8, 38)
        Me.lblAI_OUT_Val.Name = "lblAI_OUT_Val"
        Me.lblAI_OUT_Val.Size = New System.Drawing.Size(96, 16)
        Me.lblAI_OUT_Val.TabIndex = 0
        Me.lblAI_OUT_Val.Text = "Value"
        '
        'btnWriteRead
        '
        Me.btnWriteRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWriteRead.BackColor = System.Drawing.Color.FromArgb(CType(230, Byte), CType(241, Byte), CType(250, Byte))
        Me.btnWriteRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWriteRead.Location = New System.Drawing.Point(40, 600)
        Me.btnWriteRead.Name = "btnWriteRead"
        Me.btnWriteRead.ParentBackColorWhite = False
        Me.btnWriteRead.Size = New System.Drawing.Size(216, 24)
        Me.btnWriteRead.TabIndex = 25
        Me.btnWriteRead.Text = "Write and then Read"
        Me.btnWriteRead.TranslatorKey = Nothing
        '
        'pnlAI_Config
        '
        Me.pnlAI_Config.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAI_Config.Controls.Add(Me.lblFailSafeVal_Unit)
        Me.pnlAI_Config.Controls.Add(Me.txtFailSafeVal)
        Me.pnlAI_Config.Controls.Add(Me.lblFailSafeVal)
        Me.pnlAI_Config.Controls.Add(Me.cbxFailSafeMode)
        Me.pnlAI_Config.Controls.Add(Me.lblFailSafeMode)
        Me.pnlAI_Config.Controls.Add(Me.lblFailSafe)
        Me.pnlAI_Config.Controls.Add(Me.lblAI_Config)
        Me.pnlAI_Config.Controls.Add(Me.Panel2)
        Me.pnlAI_Config.Controls.Add(Me.Panel1)
        Me.pnlAI_Config.Controls.Add(Me.Panel3)
        Me.pnlAI_Config.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlAI_Config.Location = New System.Drawing.Point(8, 208)
        Me.pnlAI_Config.Name = "pnlAI_Config"
        Me.pnlAI_Config.Size = New System.Drawing.Size(720, 360)
        Me.pnlAI_Config.TabIndex = 26
        '
        'lblFailSafeVal_Unit
        '
        Me.lblFailSafeVal_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFailSafeVal_Unit.Location = New System.Drawing.Point(264, 328)
        Me.lblFailSafeVal_Unit.Name = "lblFailSafeVal_Unit"
        Me.lblFailSafeVal_Unit.Size = New System.Drawing.Size(75, 16)
        Me.lblFailSafeVal_Unit.TabIndex = 52
        Me.lblFailSafeVal_Unit.Text = "kg/min"
        '
        'txtFailSafeVal
        '
        Me.txtFailSafeVal.Enabled = False
        Me.txtFailSafeVal.Location = New System.Drawing.Point(132, 325)
        Me.txtFailSafeVal.Name = "txtFailSafeVal"
        Me.txtFailSafeVal.Size = New System.Drawing.Size(119, 21)
        Me.txtFailSafeVal.TabIndex = 51
        Me.txtFailSafeVal.Text = "12.345678"
        '
        'lblFailSafeVal
        '
        Me.lblFailSafeVal.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFailSafeVal.Location = New System.Drawing.Point(10, 328)
        Me.lblFailSafeVal.Name = "lblFailSafeVal"
        Me.lblFailSafeVal.Size = New System.Drawing.Size(96, 16)
        Me.lblFailSafeVal.TabIndex = 50
        Me.lblFailSafeVal.Text = "Value"
        '
        'cbxFailSafeMode
        '
        Me.cbxFailSafeMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFailSafeMode.Enabled = False
        Me.cbxFailSafeMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxFailSafeMode.Location = New System.Drawing.Point(132, 294)
        Me.cbxFailSafeMode.Name = "cbxFailSafeMode"
        Me.cbxFailSafeMode.Size = New System.Drawing.Size(333, 23)
        Me.cbxFailSafeMode.TabIndex = 49
        '
        'lblFailSafeMode
        '
        Me.lblFailSafeMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFailSafeMode.Location = New System.Drawing.Point(10, 296)
        Me.lblFailSafeMode.Name = "lblFailSafeMode"
        Me.lblFailSafeMode.Size = New System.Drawing.Size(96, 16)
        Me.lblFailSafeMode.TabIndex = 48
        Me.lblFailSafeMode.Text = "Type"
        '
        'lblFailSafe
        '
        Me.lblFailSafe.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblFailSafe.Location = New System.Drawing.Point(10, 273)
        Me.lblFailSafe.Name = "lblFailSafe"
        Me.lblFailSafe.Size = New System.Drawing.Size(128, 16)
        Me.lblFailSafe.TabIndex = 47
        Me.lblFailSafe.Text = "Fail Safe"
        Me.lblFailSafe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAI_Config
        '
        Me.lblAI_Config.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblAI_Config.Location = New System.Drawing.Point(0, 12)
        Me.lblAI_Config.Name = "lblAI_Config"
        Me.lblAI_Config.Size = New System.Drawing.Size(600, 16)
        Me.lblAI_Config.TabIndex = 9
        Me.lblAI_Config.Text = "Analog Input Configuration"
        Me.lblAI_Config.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblWarning)
        Me.Panel2.Controls.Add(Me.lblAlarm)
        Me.Panel2.Controls.Add(Me.txtLoLoVal)
        Me.Panel2.Controls.Add(Me.txtLoVal)
        Me.Panel2.Controls.Add(Me.lblLo_Unit)
        Me.Panel2.Controls.Add(Me.txtHiVal)
        Me.Panel2.Controls.Add(Me.lblLoLim)
        Me.Panel2.Controls.Add(Me.lblLimits)
        Me.Panel2.Controls.Add(Me.lblHiHi_Unit)
        Me.Panel2.Controls.Add(Me.txtHiHiVal)
        Me.Panel2.Controls.Add(Me.lblHiLim)
        Me.Panel2.Location = New System.Drawing.Point(-1, 182)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(720, 81)
        Me.Panel2.TabIndex = 28
        '
        'lblWarning
        '
        Me.lblWarning.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.Location = New System.Drawing.Point(132, 2)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(119, 16)
        Me.lblWarning.TabIndex = 49
        Me.lblWarning.Text = "Warning"
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAlarm
        '
        Me.lblAlarm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlarm.Location = New System.Drawing.Point(290, 2)
        Me.lblAlarm.Name = "lblAlarm"
        Me.lblAlarm.Size = New System.Drawing.Size(119, 16)
        Me.lblAlarm.TabIndex = 48
        Me.lblAlarm.Text = "Alarm"
        Me.lblAlarm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLoLoVal
        '
        Me.txtLoLoVal.Enabled = False
        Me.txtLoLoVal.Location = New System.Drawing.Point(290, 50)
        Me.txtLoLoVal.Name = "txtLoLoVal"
        Me.txtLoLoVal.Size = New System.Drawing.Size(119, 21)
        Me.txtLoLoVal.TabIndex = 47
        Me.txtLoLoVal.Text = "12.345678"
        '
        'txtLoVal
        '
        Me.txtLoVal.Enabled = False
        Me.txtLoVal.Location = New System.Drawing.Point(132, 50)
        Me.txtLoVal.Name = "txtLoVal"
        Me.txtLoVal.Size = New System.Drawing.Size(119, 21)
        Me.txtLoVal.TabIndex = 44
        Me.txtLoVal.Text = "12.345678"
        '
        'lblLo_Unit
        '
        Me.lblLo_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLo_Unit.Location = New System.Drawing.Point(425, 53)
        Me.lblLo_Unit.Name = "lblLo_Unit"
        Me.lblLo_Unit.Size = New System.Drawing.Size(96, 16)
        Me.lblLo_Unit.TabIndex = 41
        Me.lblLo_Unit.Text = "kg/min"
        '
        'txtHiVal
        '
        Me.txtHiVal.Enabled = False
        Me.txtHiVal.Location = New System.Drawing.Point(132, 24)
        Me.txtHiVal.Name = "txtHiVal"
        Me.txtHiVal.Size = New System.Drawing.Size(119, 21)
        Me.txtHiVal.TabIndex = 40
        Me.txtHiVal.Text = "12.345678"
        '
        'lblLoLim
        '
        Me.lblLoLim.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoLim.Location = New System.Drawing.Point(8, 53)
        Me.lblLoLim.Name = "lblLoLim"
        Me.lblLoLim.Size = New System.Drawing.Size(116, 16)
        Me.lblLoLim.TabIndex = 39
        Me.lblLoLim.Text = "Low Limits"
        '
        'lblLimits
        '
        Me.lblLimits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblLimits.Location = New System.Drawing.Point(10, 0)
        Me.lblLimits.Name = "lblLimits"
        Me.lblLimits.Size = New System.Drawing.Size(118, 16)
        Me.lblLimits.TabIndex = 36
        Me.lblLimits.Text = "Limits"
        Me.lblLimits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHiHi_Unit
        '
        Me.lblHiHi_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHiHi_Unit.Location = New System.Drawing.Point(423, 27)
        Me.lblHiHi_Unit.Name = "lblHiHi_Unit"
        Me.lblHiHi_Unit.Size = New System.Drawing.Size(96, 16)
        Me.lblHiHi_Unit.TabIndex = 26
        Me.lblHiHi_Unit.Text = "kg/min"
        '
        'txtHiHiVal
        '
        Me.txtHiHiVal.Enabled = False
        Me.txtHiHiVal.Location = New System.Drawing.Point(290, 24)
        Me.txtHiHiVal.Name = "txtHiHiVal"
        Me.txtHiHiVal.Size = New System.Drawing.Size(119, 21)
        Me.txtHiHiVal.TabIndex = 25
        Me.txtHiHiVal.Text = "12.345678"
        '
        'lblHiLim
        '
        Me.lblHiLim.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHiLim.Location = New System.Drawing.Point(8, 27)
        Me.lblHiLim.Name = "lblHiLim"
        Me.lblHiLim.Size = New System.Drawing.Size(116, 16)
        Me.lblHiLim.TabIndex = 24
        Me.lblHiLim.Text = "High Limits"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtOUTScale_100)
        Me.Panel1.Controls.Add(Me.lblOUTScale_Unit)
        Me.Panel1.Controls.Add(Me.txtOUTScale_0)
        Me.Panel1.Controls.Add(Me.lblOUTScale)
        Me.Panel1.Controls.Add(Me.lbl_100)
        Me.Panel1.Controls.Add(Me.lbl_0)
        Me.Panel1.Controls.Add(Me.lblScaling)
        Me.Panel1.Controls.Add(Me.txtPVScale_100)
        Me.Panel1.Controls.Add(Me.lblPVScale_Unit)
        Me.Panel1.Controls.Add(Me.txtPVScale_0)
        Me.Panel1.Controls.Add(Me.lblPVScale)
        Me.Panel1.Location = New System.Drawing.Point(-1, 103)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(720, 80)
        Me.Panel1.TabIndex = 24
        '
        'txtOUTScale_100
        '
        Me.txtOUTScale_100.Enabled = False
        Me.txtOUTScale_100.Location = New System.Drawing.Point(290, 50)
        Me.txtOUTScale_100.Name = "txtOUTScale_100"
        Me.txtOUTScale_100.Size = New System.Drawing.Size(119, 21)
        Me.txtOUTScale_100.TabIndex = 42
        Me.txtOUTScale_100.Text = "12.345678"
        '
        'lblOUTScale_Unit
        '
        Me.lblOUTScale_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOUTScale_Unit.Location = New System.Drawing.Point(423, 53)
        Me.lblOUTScale_Unit.Name = "lblOUTScale_Unit"
        Me.lblOUTScale_Unit.Size = New System.Drawing.Size(96, 16)
        Me.lblOUTScale_Unit.TabIndex = 41
        Me.lblOUTScale_Unit.Text = "kg/min"
        '
        'txtOUTScale_0
        '
        Me.txtOUTScale_0.Enabled = False
        Me.txtOUTScale_0.Location = New System.Drawing.Point(132, 50)
        Me.txtOUTScale_0.Name = "txtOUTScale_0"
        Me.txtOUTScale_0.Size = New System.Drawing.Size(119, 21)
        Me.txtOUTScale_0.TabIndex = 40
        Me.txtOUTScale_0.Text = "12.345678"
        '
        'lblOUTScale
        '
        Me.lblOUTScale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOUTScale.Location = New System.Drawing.Point(8, 53)
        Me.lblOUTScale.Name = "lblOUTScale"
        Me.lblOUTScale.Size = New System.Drawing.Size(116, 16)
        Me.lblOUTScale.TabIndex = 39
        Me.lblOUTScale.Text = "OUT Scale"
        '
        'lbl_100
        '
        Me.lbl_100.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_100.Location = New System.Drawing.Point(290, 0)
        Me.lbl_100.Name = "lbl_100"
        Me.lbl_100.Size = New System.Drawing.Size(119, 16)
        Me.lbl_100.TabIndex = 38
        Me.lbl_100.Text = "100%"
        Me.lbl_100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_0
        '
        Me.lbl_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_0.Location = New System.Drawing.Point(132, 0)
        Me.lbl_0.Name = "lbl_0"
        Me.lbl_0.Size = New System.Drawing.Size(119, 16)
        Me.lbl_0.TabIndex = 37
        Me.lbl_0.Text = "0%"
        Me.lbl_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblScaling
        '
        Me.lblScaling.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblScaling.Location = New System.Drawing.Point(10, 0)
        Me.lblScaling.Name = "lblScaling"
        Me.lblScaling.Size = New System.Drawing.Size(96, 16)
        Me.lblScaling.TabIndex = 36
        Me.lblScaling.Text = "Scaling"
        Me.lblScaling.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPVScale_100
        '
        Me.txtPVScale_100.Enabled = False
        Me.txtPVScale_100.Location = New System.Drawing.Point(290, 24)
        Me.txtPVScale_100.Name = "txtPVScale_100"
        Me.txtPVScale_100.Size = New System.Drawing.Size(119, 21)
        Me.txtPVScale_100.TabIndex = 28
        Me.txtPVScale_100.Text = "12.345678"
        '
        'lblPVScale_Unit
        '
        Me.lblPVScale_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPVScale_Unit.Location = New System.Drawing.Point(423, 27)
        Me.lblPVScale_Unit.Name = "lblPVScale_Unit"
        Me.lblPVScale_Unit.Size = New System.Drawing.Size(96, 16)
        Me.lblPVScale_Unit.TabIndex = 26
        Me.lblPVScale_Unit.Text = "kg/min"
        '
        'txtPVScale_0
        '
        Me.txtPVScale_0.Enabled = False
        Me.txtPVScale_0.Location = New System.Drawing.Point(132, 24)
        Me.txtPVScale_0.Name = "txtPVScale_0"
        Me.txtPVScale_0.Size = New System.Drawing.Size(119, 21)
        Me.txtPVScale_0.TabIndex = 25
        Me.txtPVScale_0.Text = "12.345678"
        '
        'lblPVScale
        '
        Me.lblPVScale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPVScale.Location = New System.Drawing.Point(8, 27)
        Me.lblPVScale.Name = "lblPVScale"
        Me.lblPVScale.Size = New System.Drawing.Size(116, 16)
        Me.lblPVScale.TabIndex = 24
        Me.lblPVScale.Text = "PV Scale"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cbxAI_TargetMode)
        Me.Panel3.Controls.Add(Me.lblAI_TargetMode)
        Me.Panel3.Controls.Add(Me.cbxAI_ActualMode)
        Me.Panel3.Controls.Add(Me.lblAI_ActualMode)
        Me.Panel3.Controls.Add(Me.lblAI_Mode)
        Me.Panel3.Location = New System.Drawing.Point(-1, 41)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(720, 63)
        Me.Panel3.TabIndex = 26
        '
        'cbxAI_TargetMode
        '
        Me.cbxAI_TargetMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAI_TargetMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxAI_TargetMode.Location = New System.Drawing.Point(412, 27)
        Me.cbxAI_TargetMode.Name = "cbxAI_TargetMode"
        Me.cbxAI_TargetMode.Size = New System.Drawing.Size(231, 23)
        Me.cbxAI_TargetMode.TabIndex = 40
        '
        'lblAI_TargetMode
        '
        Me.lblAI_TargetMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAI_TargetMode.Location = New System.Drawing.Point(412, 8)
        Me.lblAI_TargetMode.Name = "lblAI_TargetMode"
        Me.lblAI_TargetMode.Size = New System.Drawing.Size(231, 16)
        Me.lblAI_TargetMode.TabIndex = 39
        Me.lblAI_TargetMode.Text = "Target"
        Me.lblAI_TargetMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxAI_ActualMode
        '
        Me.cbxAI_ActualMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAI_ActualMode.Enabled = False
        Me.cbxAI_ActualMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxAI_ActualMode.Location = New System.Drawing.Point(133, 27)
        Me.cbxAI_ActualMode.Name = "cbxAI_ActualMode"
        Me.cbxAI_ActualMode.Size = New System.Drawing.Size(231, 23)
        Me.cbxAI_ActualMode.TabIndex = 38
        '
        'lblAI_ActualMode
        '
        Me.lblAI_ActualMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAI_ActualMode.Location = New System.Drawing.Point(133, 8)
        Me.lblAI_ActualMode.Name = "lblAI_ActualMode"
        Me.lblAI_ActualMode.Size = New System.Drawing.Size(231, 16)
        Me.lblAI_ActualMode.TabIndex = 37
        Me.lblAI_ActualMode.Text = "Actual "
        Me.lblAI_ActualMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAI_Mode
        '
        Me.lblAI_Mode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblAI_Mode.Location = New System.Drawing.Point(8, 0)
        Me.lblAI_Mode.Name = "lblAI_Mode"
        Me.lblAI_Mode.Size = New System.Drawing.Size(128, 16)
        Me.lblAI_Mode.TabIndex = 36
        Me.lblAI_Mode.Text = "Mode"
        Me.lblAI_Mode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CSimulation_AI
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(736, 656)
        Me.Controls.Add(Me.btnWriteRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pnlAI_OUT)
        Me.Controls.Add(Me.pnlSim)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.pnlAI_Config)
        Me.Controls.Add(Me.pnlTrB)
        Me.Name = "CSimulation_AI"
        Me.Size = New System.Drawing.Size(736, 656)
        Me.pnlSim.ResumeLayout(False)
        Me.pnlTrB.ResumeLayout(False)
        Me.pnlAI_OUT.ResumeLayout(False)
        Me.pnlAI_Config.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnWrite As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents pnlSim As System.Windows.Forms.Panel
    Friend WithEvents lblSimVal As System.Windows.Forms.Label
    Friend WithEvents txtSimVal As System.Windows.Forms.TextBox
    Friend WithEvents lblSimValUnit As System.Windows.Forms.Label
    Friend WithEvents lblSimQuality As System.Windows.Forms.Label
    Friend WithEvents cbxSimQuality As System.Windows.Forms.ComboBox
    Friend WithEvents lblSimStatus As System.Windows.Forms.Label
    Friend WithEvents lblSimulationData As System.Windows.Forms.Label
    Friend WithEvents lblTransducerBlockData As System.Windows.Forms.Label
    Friend WithEvents lblTrbStatus As System.Windows.Forms.Label
    Friend WithEvents lblTrbQuality As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblTrbValue As System.Windows.Forms.Label
    Friend WithEvents pnlTrB As System.Windows.Forms.Panel
    Friend WithEvents cbxTrbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cbxTrbQuality As System.Windows.Forms.ComboBox
    Friend WithEvents txtTrbValue As System.Windows.Forms.TextBox
    Friend WithEvents pnlAI_OUT As System.Windows.Forms.Panel
    Friend WithEvents lblAI_OUT As System.Windows.Forms.Label
    Friend WithEvents cbxAI_OUT_Status As System.Windows.Forms.ComboBox
    Friend WithEvents lblAI_OUT_Status As System.Windows.Forms.Label
    Friend WithEvents cbxAI_OUT_Quality As System.Windows.Forms.ComboBox
    Friend WithEvents lblAI_OUT_Quality As System.Windows.Forms.Label
    Friend WithEvents lblAI_OUT_Unit As System.Windows.Forms.Label
    Friend WithEvents txtAI_OUT_Val As System.Windows.Forms.TextBox
    Friend WithEvents lblAI_OUT_Val As System.Windows.Forms.Label
    Friend WithEvents cbxSimEnable As System.Windows.Forms.ComboBox
    Friend WithEvents lblSimEnable As System.Windows.Forms.Label
    Friend WithEvents btnWriteRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtLoLoVal As System.Windows.Forms.TextBox
    Friend WithEvents txtLoVal As System.Windows.Forms.TextBox
    Friend WithEvents txtHiVal As System.Windows.Forms.TextBox
    Friend WithEvents lblLimits As System.Windows.Forms.Label
    Friend WithEvents lblHiHi_Unit As System.Windows.Forms.Label
    Friend WithEvents txtHiHiVal As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cbxAI_TargetMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblAI_TargetMode As System.Windows.Forms.Label
    Friend WithEvents cbxAI_ActualMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblAI_ActualMode As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtOUTScale_100 As System.Windows.Forms.TextBox
    Friend WithEvents lblOUTScale_Unit As System.Windows.Forms.Label
    Friend WithEvents txtOUTScale_0 As System.Windows.Forms.TextBox
    Friend WithEvents lblOUTScale As System.Windows.Forms.Label
    Friend WithEvents lbl_100 As System.Windows.Forms.Label
    Friend WithEvents lbl_0 As System.Windows.Forms.Label
    Friend WithEvents lblScaling As System.Windows.Forms.Label
    Friend WithEvents txtPVScale_100 As System.Windows.Forms.TextBox
    Friend WithEvents lblPVScale_Unit As System.Windows.Forms.Label
    Friend WithEvents txtPVScale_0 As System.Windows.Forms.TextBox
    Friend WithEvents lblPVScale As System.Windows.Forms.Label
    Friend WithEvents cbxSimStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblLoLim As System.Windows.Forms.Label
    Friend WithEvents lblHiLim As System.Windows.Forms.Label
    Friend WithEvents lblFailSafeVal_Unit As System.Windows.Forms.Label
    Friend WithEvents txtFailSafeVal As System.Windows.Forms.TextBox
    Friend WithEvents lblFailSafeVal As System.Windows.Forms.Label
    Friend WithEvents cbxFailSafeMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblFailSafeMode As System.Windows.Forms.Label
    Friend WithEvents lblFailSafe As System.Windows.Forms.Label
    Friend WithEvents lblAlarm As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblAI_Mode As System.Windows.Forms.Label
    Friend WithEvents lblAI_Config As System.Windows.Forms.Label
    Friend WithEvents pnlAI_Config As System.Windows.Forms.Panel
    Friend WithEvents lblLo_Unit As System.Windows.Forms.Label

End Class
