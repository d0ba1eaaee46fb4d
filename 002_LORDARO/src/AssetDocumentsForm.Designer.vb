<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssetDocumentsForm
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnactivo_Cancelar = New System.Windows.Forms.Button()
        Me.btnactivo_Aceptar = New System.Windows.Forms.Button()
        Me.txtidactivo = New System.Windows.Forms.NumericUpDown()
        Me.txtactivo_vencimiento = New System.Windows.Forms.TextBox()
        Me.txtactivo_falta = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtactivo_notas = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtactivo_tratamiento = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtactivo_estado = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtactivo_nombre = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtactivo_codigo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtactivo_tipo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtactivo_contacto = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtactivo_tercero = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtdocum_buscar = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btndocum_busca = New System.Windows.Forms.Button()
        Me.DGVDocumentacion = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CBPropietario = New System.Windows.Forms.ComboBox()
        Me.txtdescripcion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtidactivo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DGVDocumentacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(6, 84)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(630, 296)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage1.Controls.Add(Me.btnactivo_Cancelar)
        Me.TabPage1.Controls.Add(Me.btnactivo_Aceptar)
        Me.TabPage1.Controls.Add(Me.txtidactivo)
        Me.TabPage1.Controls.Add(Me.txtactivo_vencimiento)
        Me.TabPage1.Controls.Add(Me.txtactivo_falta)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.txtactivo_notas)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.txtactivo_tratamiento)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.txtactivo_estado)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.txtactivo_nombre)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtactivo_codigo)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtactivo_tipo)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtactivo_contacto)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.txtactivo_tercero)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(622, 270)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Activos"
        '
        'btnactivo_Cancelar
        '
        Me.btnactivo_Cancelar.BackColor = System.Drawing.Color.LightCoral
        Me.btnactivo_Cancelar.Location = New System.Drawing.Point(490, 30)
        Me.btnactivo_Cancelar.Name = "btnactivo_Cancelar"
        Me.btnactivo_Cancelar.Size = New System.Drawing.Size(126, 28)
        Me.btnactivo_Cancelar.TabIndex = 30
        Me.btnactivo_Cancelar.TabStop = False
        Me.btnactivo_Cancelar.Text = "Cancelar"
        Me.btnactivo_Cancelar.UseVisualStyleBackColor = False
        '
        'btnactivo_Aceptar
        '
        Me.btnactivo_Aceptar.BackColor = System.Drawing.Color.LightGreen
        Me.btnactivo_Aceptar.Location = New System.Drawing.Point(490, 6)
        Me.btnactivo_Aceptar.Name = "btnactivo_Aceptar"
        Me.btnactivo_Aceptar.Size = New System.Drawing.Size(126, 28)
        Me.btnactivo_Aceptar.TabIndex = 29
        Me.btnactivo_Aceptar.TabStop = False
        Me.btnactivo_Aceptar.Text = "Aceptar"
        Me.btnactivo_Aceptar.UseVisualStyleBackColor = False
        '
        'txtidactivo
        '
        Me.txtidactivo.Location = New System.Drawing.Point(9, 30)
        Me.txtidactivo.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.txtidactivo.Name = "txtidactivo"
        Me.txtidactivo.Size = New System.Drawing.Size(60, 20)
        Me.txtidactivo.TabIndex = 28
        '
        'txtactivo_vencimiento
        '
        Me.txtactivo_vencimiento.Location = New System.Drawing.Point(416, 226)
        Me.txtactivo_vencimiento.Name = "txtactivo_vencimiento"
        Me.txtactivo_vencimiento.ReadOnly = True
        Me.txtactivo_vencimiento.Size = New System.Drawing.Size(200, 20)
        Me.txtactivo_vencimiento.TabIndex = 26
        '
        'txtactivo_falta
        '
        Me.txtactivo_falta.Location = New System.Drawing.Point(102, 226)
        Me.txtactivo_falta.Name = "txtactivo_falta"
        Me.txtactivo_falta.ReadOnly = True
        Me.txtactivo_falta.Size = New System.Drawing.Size(195, 20)
        Me.txtactivo_falta.TabIndex = 25
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(303, 229)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Fecha Caducidad"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 229)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 13)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Fecha Alta"
        '
        'txtactivo_notas
        '
        Me.txtactivo_notas.Location = New System.Drawing.Point(102, 200)
        Me.txtactivo_notas.Name = "txtactivo_notas"
        Me.txtactivo_notas.ReadOnly = True
        Me.txtactivo_notas.Size = New System.Drawing.Size(514, 20)
        Me.txtactivo_notas.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 203)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Notas"
        '
        'txtactivo_tratamiento
        '
        Me.txtactivo_tratamiento.Location = New System.Drawing.Point(102, 174)
        Me.txtactivo_tratamiento.Name = "txtactivo_tratamiento"
        Me.txtactivo_tratamiento.ReadOnly = True
        Me.txtactivo_tratamiento.Size = New System.Drawing.Size(514, 20)
        Me.txtactivo_tratamiento.TabIndex = 19
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 177)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Tratamiento"
        '
        'txtactivo_estado
        '
        Me.txtactivo_estado.Location = New System.Drawing.Point(102, 148)
        Me.txtactivo_estado.Name = "txtactivo_estado"
        Me.txtactivo_estado.ReadOnly = True
        Me.txtactivo_estado.Size = New System.Drawing.Size(514, 20)
        Me.txtactivo_estado.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 151)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Estado"
        '
        'txtactivo_nombre
        '
        Me.txtactivo_nombre.Location = New System.Drawing.Point(102, 122)
        Me.txtactivo_nombre.Name = "txtactivo_nombre"
        Me.txtactivo_nombre.ReadOnly = True
        Me.txtactivo_nombre.Size = New System.Drawing.Size(514, 20)
        Me.txtactivo_nombre.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Nombre"
        '
        'txtactivo_codigo
        '
        Me.txtactivo_codigo.Location = New System.Drawing.Point(102, 96)
        Me.txtactivo_codigo.Name = "txtactivo_codigo"
        Me.txtactivo_codigo.ReadOnly = True
        Me.txtactivo_codigo.Size = New System.Drawing.Size(514, 20)
        Me.txtactivo_codigo.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 99)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Codigo"
        '
        'txtactivo_tipo
        '
        Me.txtactivo_tipo.Location = New System.Drawing.Point(102, 69)
        Me.txtactivo_tipo.Name = "txtactivo_tipo"
        Me.txtactivo_tipo.ReadOnly = True
        Me.txtactivo_tipo.Size = New System.Drawing.Size(514, 20)
        Me.txtactivo_tipo.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Tipo activo"
        '
        'txtactivo_contacto
        '
        Me.txtactivo_contacto.Location = New System.Drawing.Point(155, 29)
        Me.txtactivo_contacto.Name = "txtactivo_contacto"
        Me.txtactivo_contacto.ReadOnly = True
        Me.txtactivo_contacto.Size = New System.Drawing.Size(325, 20)
        Me.txtactivo_contacto.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(99, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Contacto"
        '
        'txtactivo_tercero
        '
        Me.txtactivo_tercero.Location = New System.Drawing.Point(155, 3)
        Me.txtactivo_tercero.Name = "txtactivo_tercero"
        Me.txtactivo_tercero.ReadOnly = True
        Me.txtactivo_tercero.Size = New System.Drawing.Size(325, 20)
        Me.txtactivo_tercero.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(99, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Tercero"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "ID Activo"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage2.Controls.Add(Me.txtdocum_buscar)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.btndocum_busca)
        Me.TabPage2.Controls.Add(Me.DGVDocumentacion)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(622, 270)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Documentación"
        '
        'txtdocum_buscar
        '
        Me.txtdocum_buscar.Location = New System.Drawing.Point(8, 25)
        Me.txtdocum_buscar.Name = "txtdocum_buscar"
        Me.txtdocum_buscar.Size = New System.Drawing.Size(355, 20)
        Me.txtdocum_buscar.TabIndex = 34
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 13)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "Documentación"
        '
        'btndocum_busca
        '
        Me.btndocum_busca.Location = New System.Drawing.Point(369, 8)
        Me.btndocum_busca.Name = "btndocum_busca"
        Me.btndocum_busca.Size = New System.Drawing.Size(75, 47)
        Me.btndocum_busca.TabIndex = 35
        Me.btndocum_busca.Text = "Buscar"
        Me.btndocum_busca.UseVisualStyleBackColor = True
        '
        'DGVDocumentacion
        '
        Me.DGVDocumentacion.AllowUserToAddRows = False
        Me.DGVDocumentacion.AllowUserToDeleteRows = False
        Me.DGVDocumentacion.AllowUserToOrderColumns = True
        Me.DGVDocumentacion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVDocumentacion.Location = New System.Drawing.Point(6, 66)
        Me.DGVDocumentacion.MultiSelect = False
        Me.DGVDocumentacion.Name = "DGVDocumentacion"
        Me.DGVDocumentacion.ReadOnly = True
        Me.DGVDocumentacion.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVDocumentacion.Size = New System.Drawing.Size(610, 198)
        Me.DGVDocumentacion.TabIndex = 33
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightCoral
        Me.Button1.Location = New System.Drawing.Point(490, 30)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(126, 28)
        Me.Button1.TabIndex = 32
        Me.Button1.TabStop = False
        Me.Button1.Text = "Cancelar"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LightGreen
        Me.Button2.Location = New System.Drawing.Point(490, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(126, 28)
        Me.Button2.TabIndex = 31
        Me.Button2.TabStop = False
        Me.Button2.Text = "Aceptar"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Propietario"
        '
        'CBPropietario
        '
        Me.CBPropietario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBPropietario.FormattingEnabled = True
        Me.CBPropietario.Location = New System.Drawing.Point(6, 55)
        Me.CBPropietario.Name = "CBPropietario"
        Me.CBPropietario.Size = New System.Drawing.Size(630, 21)
        Me.CBPropietario.TabIndex = 14
        '
        'txtdescripcion
        '
        Me.txtdescripcion.Location = New System.Drawing.Point(6, 17)
        Me.txtdescripcion.MaxLength = 50
        Me.txtdescripcion.Name = "txtdescripcion"
        Me.txtdescripcion.Size = New System.Drawing.Size(630, 20)
        Me.txtdescripcion.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Descripcion del fichero"
        '
        'AssetDocumentsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(653, 392)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CBPropietario)
        Me.Controls.Add(Me.txtdescripcion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TabControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AssetDocumentsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestión y soporte"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtidactivo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DGVDocumentacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CBPropietario As System.Windows.Forms.ComboBox
    Friend WithEvents txtdescripcion As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_notas As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_tratamiento As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_estado As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_nombre As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_codigo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_tipo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_contacto As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_tercero As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtactivo_vencimiento As System.Windows.Forms.TextBox
    Friend WithEvents txtactivo_falta As System.Windows.Forms.TextBox
    Friend WithEvents txtidactivo As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnactivo_Cancelar As System.Windows.Forms.Button
    Friend WithEvents btnactivo_Aceptar As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DGVDocumentacion As System.Windows.Forms.DataGridView
    Friend WithEvents txtdocum_buscar As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btndocum_busca As System.Windows.Forms.Button
End Class
