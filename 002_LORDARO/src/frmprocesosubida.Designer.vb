<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmprocesosubida
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblfichero = New System.Windows.Forms.Label()
        Me.lblestado = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblfichero
        '
        Me.lblfichero.AutoSize = True
        Me.lblfichero.Location = New System.Drawing.Point(12, 15)
        Me.lblfichero.Name = "lblfichero"
        Me.lblfichero.TabIndex = 0
        '
        'lblestado
        '
        Me.lblestado.AutoSize = True
        Me.lblestado.Location = New System.Drawing.Point(12, 45)
        Me.lblestado.Name = "lblestado"
        Me.lblestado.TabIndex = 1
        '
        'frmprocesosubida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 80)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblestado)
        Me.Controls.Add(Me.lblfichero)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmprocesosubida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Subiendo fichero"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblfichero As System.Windows.Forms.Label
    Friend WithEvents lblestado As System.Windows.Forms.Label
End Class
