Partial Class K2ComboBox
    Inherits System.Windows.Forms.ComboBox

    'COMPONENT 1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the COMPONENT 1 Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the COMPONENT 1 Form Designer
    'It can be modified using the COMPONENT 1 Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub
End Class
