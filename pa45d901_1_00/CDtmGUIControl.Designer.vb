Partial Public Class CDtmGUIControl

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    ' this method is required for the Windows Form Designer
    ' and may be modified using the Windows Form Designer.
    ' do not use the code editor to modify this method.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        ' 
        ' CDtmGUIControl
        ' 
        Me.Name = "CDtmGUIControl"
        Me.Size = New System.Drawing.Size(776, 640)

    End Sub

#End Region

    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
