Partial Class CSimulation_TOT

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.Name = "CSimulation_TOT"
        Me.Size = New System.Drawing.Size(696, 760)
    End Sub

End Class
