' Shows a device measurement (value, quality, limit and unit, plus low/high range and a bar graph
' when enough arguments are given) in locked controls. PrivateInit binds each control to its
' function argument and, when a communication item exists, starts a two-step read: first the ident
' and condensed-status arguments, then the measurement arguments. m_State records which read is
' pending, so the CommTransactionsFinished handler knows the next step. While the cyclic checkbox
' is checked each finished measurement read starts another; otherwise the connection is closed and
' the state returns to NoAction. An error ends the cycle the same way.
Imports PrFunc_pa45d901.GeneralUse
Public Class CProfibusMeasurement

    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm


#Region "-----------#      Declaration      #-----------"

    'Identifier for Private Function Arguments
    Private Const C_IdentNumberActive As Integer = 0
    ''' <summary>
    ''' The C_ constants are positions in the function argument array passed to the constructor, not
    ''' argument values.
    ''' </summary>
    Private Const C_CondensedStatusMode As Integer = 1
    Private Const C_UnitTableName As Integer = 2
    Private Const C_QualityTableName As Integer = 3
    Private Const C_LimitTableName As Integer = 4
    Private Const C_QualityCondensedTableName As Integer = 5
    Private Const C_OutValue As Integer = 6
    Private Const C_OutQuality As Integer = 7
    Private Const C_OutLimit As Integer = 8
    Private Const C_OutUnit As Integer = 9
    Private Const C_LowRange As Integer = 10
    Private Const C_HighRange As Integer = 11
    Private m_BargraphColor As System.Drawing.Color = System.Drawing.Color.FromArgb(0, 93, 168)
    Private m_ShowBarGraph As Boolean
    Private m_IsConnectionOpened As Boolean
    ''' <summary>
    ''' Steps of the read sequence; NoAction means no device read is pending.
    ''' </summary>
    Private Enum eStates As Integer
        NoAction = 0
        ReadCondensedMode
        ReadMeasurement
    End Enum
    Private m_State As eStates

#End Region

    ''' <summary>
    ''' PrivateInit needs the designer controls, so InitializeComponent must run first; the bar
    ''' colour is set after the bar's visibility has been decided.
    ''' </summary>
    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)

        Me.InitializeComponent()
        Me.PrivateInit(a_args, a_env)
        Me.ValueBar.BarColor = m_BargraphColor
    End Sub

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
    End Sub

#Region "-------------# Public Function #------------"

    ''' <summary>
    ''' Unchecking first stops the success handler from starting another read; the connection is
    ''' closed before the form is disposed and the base close runs.
    ''' </summary>
    Public Overrides Function Close() As Boolean
        If cbxCyclicUpdate.Checked Then
            cbxCyclicUpdate.Checked = False
        End If
        CloseConnection()
        Dispose(True)
        Close = MyBase.Close()
    End Function

    ''' <summary>
    ''' Child controls get the same Translator so their captions follow the language change.
    ''' </summary>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)

            'Language change - adjusting
            pcOutVal.SetLanguage(Translator)
            cpOutQuality.SetLanguage(Translator)
            cpOutLimit.SetLanguage(Translator)
            cpHighRange.SetLanguage(Translator)
            cpLowRange.SetLanguage(Translator)

            With Translator
                lblHeader.Text = "  " & .GetEntry("Measurement_Header")
                cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")
            End With

        Catch oExc As Exception
            CUtils.ShowException(Reflection.MethodBase.GetCurrentMethod, oExc, AppEnvironment)
        End Try
    End Sub

#End Region

#Region "--------------# Private Function #------------"

    ''' <summary>
    ''' Both the checkbox and the initial read depend on argument 6 (the same slot as C_OutValue)
    ''' having a non-empty communication item.
    ''' </summary>
    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        'Disabling checkbox for cyclic update
        Me.cbxCyclicUpdate.Enabled = (Me.FunctionArguments(6).CommunicationItem <> "")

        'initialization of color, setting design-style
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.cbxCyclicUpdate.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND

        ' The bar graph needs more than 10 arguments; e.g. 12 arguments show the bar and range
        ' controls, while 10 hide them and leave the range slots untouched.
        m_ShowBarGraph = (a_args.Length > C_LowRange)

        'Initialisation of measurement controls
        pcOutVal.AppEnv = a_env
        pcOutVal.FuncArg = a_args(C_OutValue)
        pcOutVal.Locked = True

        cpOutQuality.AppEnv = a_env
        cpOutQuality.FuncArg = a_args(C_OutQuality)
        ' The quality control decodes its value through a table, and that table depends on the
        ' mode arguments; it is chosen again once they are read from the device.
        cpOutQuality.Edit = Me.GetQualityTableName
        cpOutQuality.Locked = True

        cpOutLimit.AppEnv = a_env
        cpOutLimit.FuncArg = a_args(C_OutLimit)
        cpOutLimit.Edit = a_args(C_LimitTableName).Value
        cpOutLimit.Locked = True

        cpUnit.AppEnv = a_env
        cpUnit.FuncArg = a_args(C_OutUnit)
        cpUnit.Visible = False
        cpUnit.Edit = a_args(C_UnitTableName).Value

        If m_ShowBarGraph Then
            cpHighRange.AppEnv = a_env
            cpHighRange.FuncArg = a_args(C_HighRange)
            cpHighRange.Locked = True

            cpLowRange.AppEnv = a_env
            cpLowRange.FuncArg = a_args(C_LowRange)
            cpLowRange.Locked = True
        Else
            Me.ValueBar.Visible = False
            Me.cpHighRange.Visible = False
            Me.cpLowRange.Visible = False
        End If

        'translation-setting
        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        SetLanguage(a_env.Language)

        UpdateGUI()

        ' UpdateGUI above has just set these units; they are blanked here and filled again by the
        ' next UpdateGUI.
        pcOutVal.Unit = ""
        cpHighRange.Unit = ""
        cpLowRange.Unit = ""

        ' Without a communication item nothing is read, so the state stays NoAction and the
        ' controls keep their initial argument values.
        If Me.cbxCyclicUpdate.Enabled Then
            Me.ReadCondensedMode()
        Else
            Me.m_State = eStates.NoAction
        End If
    End Sub

    'return of quality table name
    Private Function GetQualityTableName() As String
        ' The condensed table is used only when the ident selector is not IFC090_Mode and the
        ' condensed status mode is 1; e.g. mode 0, or the IFC090_Mode selector with any mode,
        ' gives the normal quality table.
        If Me.FunctionArguments(C_IdentNumberActive).IntValue <> CLibTypes.e_IdentNumSelector.IFC090_Mode And _
            Me.FunctionArguments(C_CondensedStatusMode).IntValue = 1 Then
            GetQualityTableName = Me.FunctionArguments(C_QualityCondensedTableName).Value
        Else
            GetQualityTableName = Me.FunctionArguments(C_QualityTableName).Value
        End If
    End Function

    'Update GUI
    Private Sub UpdateGUI()
        ' The same data state is applied to every displayed control.
        Dim eDataState As JALDETO.GUI.Controls.CParameterControl.e_DataState = -1

        cpUnit.IntValue = Me.FunctionArguments(C_OutUnit).IntValue
        ' The hidden unit control turns the unit code into text through the unit table; that text
        ' is then shared by the value and both range controls.
        Dim unit As String = cpUnit.Proc

        pcOutVal.DblValue = Me.FunctionArguments(C_OutValue).DoubleValue
        pcOutVal.Unit = unit
        pcOutVal.DataState = eDataState

        cpOutQuality.IntValue = Me.FunctionArguments(C_OutQuality).IntValue
        cpOutQuality.DataState = eDataState

        cpOutLimit.IntValue = Me.FunctionArguments(C_OutLimit).IntValue
        cpOutLimit.DataState = eDataState

        If Me.m_ShowBarGraph Then

            cpHighRange.DblValue = Me.FunctionArguments(C_HighRange).DoubleValue
            cpHighRange.DataState = eDataState
            cpHighRange.Unit = unit

            cpLowRange.DblValue = Me.FunctionArguments(C_LowRange).DoubleValue
            cpLowRange.DataState = eDataState
            cpLowRange.Unit = unit

            ' The bar scale and value come straight from the range and value arguments, so they
            ' track each measurement read.
            Me.ValueBar.ScaleMax = Me.FunctionArguments(C_HighRange).DoubleValue
            Me.ValueBar.ScaleMin = Me.FunctionArguments(C_LowRange).DoubleValue
            Me.ValueBar.Value = Me.FunctionArguments(C_OutValue).DoubleValue
        End If
    End Sub

    'establishing connection
    Private Function OpenConnection(ByVal a_type As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean

        OpenConnection = False

        ' When a connection is already open this exits with False and leaves the flag as it is;
        ' the callers here ignore the result.
        If m_IsConnectionOpened Then Exit Function

        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    'closing connection
    Private Sub CloseConnection()

        ' The flag is cleared even when no communication object exists, so a later OpenConnection
        ' will try again.
        If m_IsConnectionOpened Then
            If Not IsNothing(Me.ICommunication) Then
                Me.ICommunication.closeConnection()
            End If

            m_IsConnectionOpened = False
        End If
    End Sub

    Private Sub ReadCondensedMode()
        ' Two slots: the ident selector and the condensed status mode, the inputs
        ' GetQualityTableName needs.
        Dim a_args(1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument


        a_args(0) = Me.FunctionArguments(C_IdentNumberActive)
        a_args(1) = Me.FunctionArguments(C_CondensedStatusMode)

        Me.m_State = eStates.ReadCondensedMode
        Me.ReadFromDevice(a_args)
    End Sub

    Private Sub ReadMeasurement()
        ' Four slots (0 to 3) for value, quality, limit and unit; the two range arguments are
        ' appended only when the bar graph is shown.
        Dim a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument = _
                  New MIDETRA.DTM.PrivateFunctions.IFunctionArgument(3) {}

        a_args(0) = Me.FunctionArguments(C_OutValue)
        a_args(1) = Me.FunctionArguments(C_OutQuality)
        a_args(2) = Me.FunctionArguments(C_OutLimit)
        a_args(3) = Me.FunctionArguments(C_OutUnit)

        If Me.m_ShowBarGraph Then
            ReDim Preserve a_args(5)
            a_args(4) = Me.FunctionArguments(C_LowRange)
            a_args(5) = Me.FunctionArguments(C_HighRange)

        End If

        ' The state is set before the read starts, so the completion handler sees ReadMeasurement.
        Me.m_State = eStates.ReadMeasurement

        Me.ReadFromDevice(a_args)
    End Sub

#End Region

#Region "--------------# Events  #-------------"

    'Cyclic update
    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged

        If Me.cbxCyclicUpdate.Checked Then
            Me.OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.ONLINE)    'must be called when the Checkbox is enable - otherwise, it can not be checked by hand.
            ' A read still pending goes on into the cycle, so no second one is started beside it.
            If Me.m_State = eStates.NoAction Then Me.ReadCondensedMode()
        End If

        ' Refreshes the display from the last values read, whether the box was checked or
        ' unchecked.
        UpdateGUI()
    End Sub

    ''' <summary>
    ''' Runs when a batch of device transactions finishes; with state NoAction nothing happens.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles Me.CommTransactionsFinished

        Select Case Me.m_State

            Case eStates.ReadCondensedMode

                ' The mode values are now the ones just read from the device, so the quality table
                ' can be chosen correctly before the measurement is read.
                Me.cpOutQuality.Edit = Me.GetQualityTableName
                Me.ReadMeasurement()

            Case eStates.ReadMeasurement

                ' A checked box keeps the loop going, because each finished read starts the next
                ' one; unchecking it ends the loop after the read in progress.
                If Me.cbxCyclicUpdate.Checked Then
                    'Read data
                    Me.ReadMeasurement()
                Else
                    'Close connection
                    Me.CloseConnection()
                    Me.m_State = eStates.NoAction
                End If

                UpdateGUI()

        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles Me.CommTransactionsFinishedWithError
        ' Only an active sequence is stopped; unchecking the box also raises CheckedChanged, which
        ' refreshes the display.
        If Me.m_State <> eStates.NoAction Then
            Me.m_State = eStates.NoAction
            Me.CloseConnection()
            Me.cbxCyclicUpdate.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' When the external data update finishes, the checkbox is enabled again only if argument 6
    ''' still has a communication item; a disabled box is also unchecked, which ends any cycle.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles Me.UpdateDataToExternalControlFinished

        Me.cbxCyclicUpdate.Enabled = (Me.FunctionArguments(6).CommunicationItem <> "")
        If Not cbxCyclicUpdate.Enabled Then
            Me.cbxCyclicUpdate.Checked = False
        End If
    End Sub

#End Region

End Class
