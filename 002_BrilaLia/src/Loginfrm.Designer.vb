<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Loginfrm
    Inherits Telerik.WinControls.UI.RadForm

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.UserTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.PasswordTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.LoginBtn = New Telerik.WinControls.UI.RadButton()
        Me.CancelBtn = New Telerik.WinControls.UI.RadButton()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasswordTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoginBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Usuario"
        Me.Label1.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Contraseña"
        Me.Label2.ThemeName = "Fluent"
        '
        'UserTxt
        '
        Me.UserTxt.Location = New System.Drawing.Point(100, 20)
        Me.UserTxt.Name = "UserTxt"
        Me.UserTxt.Size = New System.Drawing.Size(200, 24)
        Me.UserTxt.TabIndex = 1
        Me.UserTxt.ThemeName = "Fluent"
        '
        'PasswordTxt
        '
        Me.PasswordTxt.Location = New System.Drawing.Point(100, 54)
        Me.PasswordTxt.Name = "PasswordTxt"
        Me.PasswordTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTxt.Size = New System.Drawing.Size(200, 24)
        Me.PasswordTxt.TabIndex = 3
        Me.PasswordTxt.ThemeName = "Fluent"
        '
        'LoginBtn
        '
        Me.LoginBtn.Location = New System.Drawing.Point(100, 94)
        Me.LoginBtn.Name = "LoginBtn"
        Me.LoginBtn.Size = New System.Drawing.Size(95, 26)
        Me.LoginBtn.TabIndex = 4
        Me.LoginBtn.Text = "Entrar"
        Me.LoginBtn.ThemeName = "Fluent"
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(205, 94)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(95, 26)
        Me.CancelBtn.TabIndex = 5
        Me.CancelBtn.Text = "Salir"
        Me.CancelBtn.ThemeName = "Fluent"
        '
        'Loginfrm
        '
        Me.AcceptButton = Me.LoginBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(324, 136)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UserTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PasswordTxt)
        Me.Controls.Add(Me.LoginBtn)
        Me.Controls.Add(Me.CancelBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Loginfrm"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Iniciar Sesión"
        Me.ThemeName = "Fluent"
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasswordTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoginBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents UserTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PasswordTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents LoginBtn As Telerik.WinControls.UI.RadButton
    Friend WithEvents CancelBtn As Telerik.WinControls.UI.RadButton
End Class
