<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmxetames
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CBPropietario = New System.Windows.Forms.ComboBox()
        Me.txtdescripcion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tab_albaranes = New System.Windows.Forms.TabPage()
        Me.av_dgvalbaranes = New System.Windows.Forms.DataGridView()
        Me.av_txtbuscar = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.av_btnbuscar = New System.Windows.Forms.Button()
        Me.av_btncancelar = New System.Windows.Forms.Button()
        Me.av_btnaceptar = New System.Windows.Forms.Button()
        Me.tab_contratos = New System.Windows.Forms.TabPage()
        Me.cnt_dgvcontratos = New System.Windows.Forms.DataGridView()
        Me.cnt_txtbuscar = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cnt_btnbuscar = New System.Windows.Forms.Button()
        Me.cnt_btncancelar = New System.Windows.Forms.Button()
        Me.cnt_btnaceptar = New System.Windows.Forms.Button()
        Me.tab_retimbres = New System.Windows.Forms.TabPage()
        Me.ret_dgvretimbres = New System.Windows.Forms.DataGridView()
        Me.ret_txtbuscar = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ret_btnbuscar = New System.Windows.Forms.Button()
        Me.ret_btncancelar = New System.Windows.Forms.Button()
        Me.ret_btnaceptar = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.tab_albaranes.SuspendLayout()
        CType(Me.av_dgvalbaranes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_contratos.SuspendLayout()
        CType(Me.cnt_dgvcontratos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_retimbres.SuspendLayout()
        CType(Me.ret_dgvretimbres, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Propietario"
        '
        'CBPropietario
        '
        Me.CBPropietario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBPropietario.FormattingEnabled = True
        Me.CBPropietario.Location = New System.Drawing.Point(6, 64)
        Me.CBPropietario.Name = "CBPropietario"
        Me.CBPropietario.Size = New System.Drawing.Size(630, 21)
        Me.CBPropietario.TabIndex = 18
        '
        'txtdescripcion
        '
        Me.txtdescripcion.Location = New System.Drawing.Point(6, 26)
        Me.txtdescripcion.MaxLength = 50
        Me.txtdescripcion.Name = "txtdescripcion"
        Me.txtdescripcion.Size = New System.Drawing.Size(630, 20)
        Me.txtdescripcion.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Descripcion del fichero"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tab_albaranes)
        Me.TabControl1.Controls.Add(Me.tab_contratos)
        Me.TabControl1.Controls.Add(Me.tab_retimbres)
        Me.TabControl1.Location = New System.Drawing.Point(6, 91)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(630, 180)
        Me.TabControl1.TabIndex = 20
        '
        'tab_albaranes
        '
        Me.tab_albaranes.BackColor = System.Drawing.Color.Gainsboro
        Me.tab_albaranes.Controls.Add(Me.av_dgvalbaranes)
        Me.tab_albaranes.Controls.Add(Me.av_txtbuscar)
        Me.tab_albaranes.Controls.Add(Me.Label1)
        Me.tab_albaranes.Controls.Add(Me.av_btnbuscar)
        Me.tab_albaranes.Controls.Add(Me.av_btncancelar)
        Me.tab_albaranes.Controls.Add(Me.av_btnaceptar)
        Me.tab_albaranes.Location = New System.Drawing.Point(4, 22)
        Me.tab_albaranes.Name = "tab_albaranes"
        Me.tab_albaranes.Size = New System.Drawing.Size(622, 154)
        Me.tab_albaranes.TabIndex = 0
        Me.tab_albaranes.Text = "Albaranes"
        '
        'av_dgvalbaranes
        '
        Me.av_dgvalbaranes.AllowUserToAddRows = False
        Me.av_dgvalbaranes.AllowUserToDeleteRows = False
        Me.av_dgvalbaranes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.av_dgvalbaranes.Location = New System.Drawing.Point(8, 64)
        Me.av_dgvalbaranes.MultiSelect = False
        Me.av_dgvalbaranes.Name = "av_dgvalbaranes"
        Me.av_dgvalbaranes.ReadOnly = True
        Me.av_dgvalbaranes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.av_dgvalbaranes.Size = New System.Drawing.Size(606, 84)
        Me.av_dgvalbaranes.TabIndex = 46
        '
        'av_txtbuscar
        '
        Me.av_txtbuscar.Location = New System.Drawing.Point(8, 30)
        Me.av_txtbuscar.MaxLength = 20
        Me.av_txtbuscar.Name = "av_txtbuscar"
        Me.av_txtbuscar.Size = New System.Drawing.Size(384, 20)
        Me.av_txtbuscar.TabIndex = 45
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Codigo Albaran"
        '
        'av_btnbuscar
        '
        Me.av_btnbuscar.Location = New System.Drawing.Point(410, 6)
        Me.av_btnbuscar.Name = "av_btnbuscar"
        Me.av_btnbuscar.Size = New System.Drawing.Size(75, 52)
        Me.av_btnbuscar.TabIndex = 43
        Me.av_btnbuscar.Text = "Buscar"
        Me.av_btnbuscar.UseVisualStyleBackColor = True
        '
        'av_btncancelar
        '
        Me.av_btncancelar.BackColor = System.Drawing.Color.LightCoral
        Me.av_btncancelar.Location = New System.Drawing.Point(491, 30)
        Me.av_btncancelar.Name = "av_btncancelar"
        Me.av_btncancelar.Size = New System.Drawing.Size(126, 28)
        Me.av_btncancelar.TabIndex = 42
        Me.av_btncancelar.TabStop = False
        Me.av_btncancelar.Text = "Cancelar"
        Me.av_btncancelar.UseVisualStyleBackColor = False
        '
        'av_btnaceptar
        '
        Me.av_btnaceptar.BackColor = System.Drawing.Color.LightGreen
        Me.av_btnaceptar.Location = New System.Drawing.Point(491, 6)
        Me.av_btnaceptar.Name = "av_btnaceptar"
        Me.av_btnaceptar.Size = New System.Drawing.Size(126, 28)
        Me.av_btnaceptar.TabIndex = 41
        Me.av_btnaceptar.TabStop = False
        Me.av_btnaceptar.Text = "Aceptar"
        Me.av_btnaceptar.UseVisualStyleBackColor = False
        '
        'tab_contratos
        '
        Me.tab_contratos.BackColor = System.Drawing.Color.Gainsboro
        Me.tab_contratos.Controls.Add(Me.cnt_dgvcontratos)
        Me.tab_contratos.Controls.Add(Me.cnt_txtbuscar)
        Me.tab_contratos.Controls.Add(Me.Label4)
        Me.tab_contratos.Controls.Add(Me.cnt_btnbuscar)
        Me.tab_contratos.Controls.Add(Me.cnt_btncancelar)
        Me.tab_contratos.Controls.Add(Me.cnt_btnaceptar)
        Me.tab_contratos.Location = New System.Drawing.Point(4, 22)
        Me.tab_contratos.Name = "tab_contratos"
        Me.tab_contratos.Size = New System.Drawing.Size(622, 154)
        Me.tab_contratos.TabIndex = 1
        Me.tab_contratos.Text = "Contratos"
        '
        'cnt_dgvcontratos
        '
        Me.cnt_dgvcontratos.AllowUserToAddRows = False
        Me.cnt_dgvcontratos.AllowUserToDeleteRows = False
        Me.cnt_dgvcontratos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.cnt_dgvcontratos.Location = New System.Drawing.Point(8, 64)
        Me.cnt_dgvcontratos.MultiSelect = False
        Me.cnt_dgvcontratos.Name = "cnt_dgvcontratos"
        Me.cnt_dgvcontratos.ReadOnly = True
        Me.cnt_dgvcontratos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.cnt_dgvcontratos.Size = New System.Drawing.Size(606, 84)
        Me.cnt_dgvcontratos.TabIndex = 46
        '
        'cnt_txtbuscar
        '
        Me.cnt_txtbuscar.Location = New System.Drawing.Point(8, 30)
        Me.cnt_txtbuscar.MaxLength = 20
        Me.cnt_txtbuscar.Name = "cnt_txtbuscar"
        Me.cnt_txtbuscar.Size = New System.Drawing.Size(384, 20)
        Me.cnt_txtbuscar.TabIndex = 45
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "Codigo Contrato"
        '
        'cnt_btnbuscar
        '
        Me.cnt_btnbuscar.Location = New System.Drawing.Point(410, 6)
        Me.cnt_btnbuscar.Name = "cnt_btnbuscar"
        Me.cnt_btnbuscar.Size = New System.Drawing.Size(75, 52)
        Me.cnt_btnbuscar.TabIndex = 43
        Me.cnt_btnbuscar.Text = "Buscar"
        Me.cnt_btnbuscar.UseVisualStyleBackColor = True
        '
        'cnt_btncancelar
        '
        Me.cnt_btncancelar.BackColor = System.Drawing.Color.LightCoral
        Me.cnt_btncancelar.Location = New System.Drawing.Point(491, 30)
        Me.cnt_btncancelar.Name = "cnt_btncancelar"
        Me.cnt_btncancelar.Size = New System.Drawing.Size(126, 28)
        Me.cnt_btncancelar.TabIndex = 42
        Me.cnt_btncancelar.TabStop = False
        Me.cnt_btncancelar.Text = "Cancelar"
        Me.cnt_btncancelar.UseVisualStyleBackColor = False
        '
        'cnt_btnaceptar
        '
        Me.cnt_btnaceptar.BackColor = System.Drawing.Color.LightGreen
        Me.cnt_btnaceptar.Location = New System.Drawing.Point(491, 6)
        Me.cnt_btnaceptar.Name = "cnt_btnaceptar"
        Me.cnt_btnaceptar.Size = New System.Drawing.Size(126, 28)
        Me.cnt_btnaceptar.TabIndex = 41
        Me.cnt_btnaceptar.TabStop = False
        Me.cnt_btnaceptar.Text = "Aceptar"
        Me.cnt_btnaceptar.UseVisualStyleBackColor = False
        '
        'tab_retimbres
        '
        Me.tab_retimbres.BackColor = System.Drawing.Color.Gainsboro
        Me.tab_retimbres.Controls.Add(Me.ret_dgvretimbres)
        Me.tab_retimbres.Controls.Add(Me.ret_txtbuscar)
        Me.tab_retimbres.Controls.Add(Me.Label5)
        Me.tab_retimbres.Controls.Add(Me.ret_btnbuscar)
        Me.tab_retimbres.Controls.Add(Me.ret_btncancelar)
        Me.tab_retimbres.Controls.Add(Me.ret_btnaceptar)
        Me.tab_retimbres.Location = New System.Drawing.Point(4, 22)
        Me.tab_retimbres.Name = "tab_retimbres"
        Me.tab_retimbres.Size = New System.Drawing.Size(622, 154)
        Me.tab_retimbres.TabIndex = 2
        Me.tab_retimbres.Text = "Retimbres"
        '
        'ret_dgvretimbres
        '
        Me.ret_dgvretimbres.AllowUserToAddRows = False
        Me.ret_dgvretimbres.AllowUserToDeleteRows = False
        Me.ret_dgvretimbres.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ret_dgvretimbres.Location = New System.Drawing.Point(8, 64)
        Me.ret_dgvretimbres.MultiSelect = False
        Me.ret_dgvretimbres.Name = "ret_dgvretimbres"
        Me.ret_dgvretimbres.ReadOnly = True
        Me.ret_dgvretimbres.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ret_dgvretimbres.Size = New System.Drawing.Size(606, 84)
        Me.ret_dgvretimbres.TabIndex = 46
        '
        'ret_txtbuscar
        '
        Me.ret_txtbuscar.Location = New System.Drawing.Point(8, 30)
        Me.ret_txtbuscar.MaxLength = 20
        Me.ret_txtbuscar.Name = "ret_txtbuscar"
        Me.ret_txtbuscar.Size = New System.Drawing.Size(384, 20)
        Me.ret_txtbuscar.TabIndex = 45
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "Codigo Retimbre"
        '
        'ret_btnbuscar
        '
        Me.ret_btnbuscar.Location = New System.Drawing.Point(410, 6)
        Me.ret_btnbuscar.Name = "ret_btnbuscar"
        Me.ret_btnbuscar.Size = New System.Drawing.Size(75, 52)
        Me.ret_btnbuscar.TabIndex = 43
        Me.ret_btnbuscar.Text = "Buscar"
        Me.ret_btnbuscar.UseVisualStyleBackColor = True
        '
        'ret_btncancelar
        '
        Me.ret_btncancelar.BackColor = System.Drawing.Color.LightCoral
        Me.ret_btncancelar.Location = New System.Drawing.Point(491, 30)
        Me.ret_btncancelar.Name = "ret_btncancelar"
        Me.ret_btncancelar.Size = New System.Drawing.Size(126, 28)
        Me.ret_btncancelar.TabIndex = 42
        Me.ret_btncancelar.TabStop = False
        Me.ret_btncancelar.Text = "Cancelar"
        Me.ret_btncancelar.UseVisualStyleBackColor = False
        '
        'ret_btnaceptar
        '
        Me.ret_btnaceptar.BackColor = System.Drawing.Color.LightGreen
        Me.ret_btnaceptar.Location = New System.Drawing.Point(491, 6)
        Me.ret_btnaceptar.Name = "ret_btnaceptar"
        Me.ret_btnaceptar.Size = New System.Drawing.Size(126, 28)
        Me.ret_btnaceptar.TabIndex = 41
        Me.ret_btnaceptar.TabStop = False
        Me.ret_btnaceptar.Text = "Aceptar"
        Me.ret_btnaceptar.UseVisualStyleBackColor = False
        '
        'frmxetames
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 270)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CBPropietario)
        Me.Controls.Add(Me.txtdescripcion)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmxetames"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestión Botellas"
        Me.TabControl1.ResumeLayout(False)
        Me.tab_albaranes.ResumeLayout(False)
        Me.tab_albaranes.PerformLayout()
        CType(Me.av_dgvalbaranes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_contratos.ResumeLayout(False)
        Me.tab_contratos.PerformLayout()
        CType(Me.cnt_dgvcontratos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_retimbres.ResumeLayout(False)
        Me.tab_retimbres.PerformLayout()
        CType(Me.ret_dgvretimbres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label3 As Label
    Friend WithEvents CBPropietario As ComboBox
    Friend WithEvents txtdescripcion As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tab_albaranes As TabPage
    Friend WithEvents tab_contratos As TabPage
    Friend WithEvents tab_retimbres As TabPage
    Friend WithEvents av_dgvalbaranes As DataGridView
    Friend WithEvents av_txtbuscar As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents av_btnbuscar As Button
    Friend WithEvents av_btncancelar As Button
    Friend WithEvents av_btnaceptar As Button
    Friend WithEvents cnt_dgvcontratos As DataGridView
    Friend WithEvents cnt_txtbuscar As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cnt_btnbuscar As Button
    Friend WithEvents cnt_btncancelar As Button
    Friend WithEvents cnt_btnaceptar As Button
    Friend WithEvents ret_dgvretimbres As DataGridView
    Friend WithEvents ret_txtbuscar As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ret_btnbuscar As Button
    Friend WithEvents ret_btncancelar As Button
    Friend WithEvents ret_btnaceptar As Button
End Class
