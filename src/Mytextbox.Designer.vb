<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mytextbox
    Inherits C1.Win.C1Input.C1TextBox

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Mytextbox
        '
        Me.Multiline = True
        Me.AutoSize = False
        Me.CustomFormat = "文本"
        Me.TextDetached = True
        Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
