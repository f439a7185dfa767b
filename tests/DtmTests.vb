''' <summary>Part 001 as the frame stand-in creates and registers it (D1-D3).</summary>
Public Class DtmTests

    <Fact>
    Public Sub D1_AboutDialog_ShowsTheVersionOnceTheRuntimeContextIsGiven()
        ' The object is typed As Object, so AboutDialog, RTContext and AssemblyName are resolved
        ' late, at run time.
        Dim dtm As Object = Frame.Frame.CreateComObject("pa45d901_1_00.CDtmMain")
        Assert.Equal("pa45d901_1_00.CDtmMain", dtm.GetType().FullName)
        ' Without a runtime context the dialog shows the label with no version after it.
        Assert.Equal("IKS DTM Version: ", Dialogs.MessageOf(Sub() dtm.AboutDialog()))
        dtm.RTContext = FrameCalls.Env()
        Assert.Equal("IKS DTM Version: 1.0.0.0", Dialogs.MessageOf(Sub() dtm.AboutDialog()))
    End Sub

    <Fact>
    Public Sub D2_GuiControl_IsShownAndNamesItsAssembly()
        Dim gui As Object = Frame.Frame.CreateComObject("pa45d901_1_00.CDtmGUIControl")
        ' The full assembly display name, including version, culture and key token, is compared.
        Assert.Equal("pa45d901_1_00, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", gui.AssemblyName)
        ' Using disposes the window, and the control on it, as soon as it has been shown.
        Using window As New Form
            window.Controls.Add(CType(gui, Control))
            window.Show()
        End Using
    End Sub

    <Fact>
    Public Sub D3_Registration_RecordsAndRemovesTheDtmType()
        Dim registered As New IO.StringWriter
        Frame.Frame.Register(True, registered)
        ' Registering writes a line with the class GUID, the ProgId and the protocol; the case of
        ' the GUID is ignored.
        Assert.Contains("{1CEB0975-1C50-48F2-97EC-F7F1380C6642} ProgId=pa45d901_1_00.CDtmGUIControl Protocol=Profibus", registered.ToString(), StringComparison.OrdinalIgnoreCase)
        Dim unregistered As New IO.StringWriter
        Frame.Frame.Register(False, unregistered)
        ' After unregistering, the control's class name is gone from the output.
        Assert.DoesNotContain("CDtmGUIControl", unregistered.ToString())
    End Sub

End Class
