Partial Class frmNome
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents BtnUpdate As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbInstallDir As System.Windows.Forms.Label
    Friend WithEvents BtnUpdateMacros As System.Windows.Forms.Button
    Friend WithEvents BtnUninstall As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents lbDir As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BtnUpdate = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbInstallDir = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lbDir = New System.Windows.Forms.Label
        Me.BtnUpdateMacros = New System.Windows.Forms.Button
        Me.BtnUninstall = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnUpdate
        '
        Me.BtnUpdate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnUpdate.Location = New System.Drawing.Point(8, 8)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(168, 48)
        Me.BtnUpdate.TabIndex = 0
        Me.BtnUpdate.Text = "Update/Install NOME.dll"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbInstallDir)
        Me.GroupBox1.Location = New System.Drawing.Point(184, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(288, 56)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "From "
        '
        'lbInstallDir
        '
        Me.lbInstallDir.Location = New System.Drawing.Point(8, 24)
        Me.lbInstallDir.Name = "lbInstallDir"
        Me.lbInstallDir.Size = New System.Drawing.Size(216, 24)
        Me.lbInstallDir.TabIndex = 0
        Me.lbInstallDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbDir)
        Me.GroupBox2.Location = New System.Drawing.Point(184, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(288, 96)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "To"
        '
        'lbDir
        '
        Me.lbDir.Location = New System.Drawing.Point(16, 24)
        Me.lbDir.Name = "lbDir"
        Me.lbDir.Size = New System.Drawing.Size(264, 64)
        Me.lbDir.TabIndex = 0
        Me.lbDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnUpdateMacros
        '
        Me.BtnUpdateMacros.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnUpdateMacros.Location = New System.Drawing.Point(8, 64)
        Me.BtnUpdateMacros.Name = "BtnUpdateMacros"
        Me.BtnUpdateMacros.Size = New System.Drawing.Size(168, 48)
        Me.BtnUpdateMacros.TabIndex = 0
        Me.BtnUpdateMacros.Text = "Update/Install Macros"
        '
        'BtnUninstall
        '
        Me.BtnUninstall.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnUninstall.Location = New System.Drawing.Point(8, 120)
        Me.BtnUninstall.Name = "BtnUninstall"
        Me.BtnUninstall.Size = New System.Drawing.Size(168, 48)
        Me.BtnUninstall.TabIndex = 0
        Me.BtnUninstall.Text = "Uninstall NOME"
        '
        'frmNome
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(480, 176)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.BtnUpdateMacros)
        Me.Controls.Add(Me.BtnUninstall)
        Me.Controls.Add(Me.BtnUpdate)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNome"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NOME Installer-CYTAVAN"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
