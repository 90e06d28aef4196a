Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarCustomKeywords
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.btApagar = New Gizmox.WebGUI.Forms.Button()
        Me.txtPublico = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtArea = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtManual = New Gizmox.WebGUI.Forms.TextBox()
        Me.cmbPalavaChave = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lbCustomKeywords = New Gizmox.WebGUI.Forms.ListBox()
        Me.lbKeywords = New Gizmox.WebGUI.Forms.ListBox()
        Me.lblCustomKeywords = New Gizmox.WebGUI.Forms.Label()
        Me.lblKeywords = New Gizmox.WebGUI.Forms.Label()
        Me.lblPublico = New Gizmox.WebGUI.Forms.Label()
        Me.lblArea = New Gizmox.WebGUI.Forms.Label()
        Me.lblManual = New Gizmox.WebGUI.Forms.Label()
        Me.lblErr = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'btAdicionar
        '
        Me.btAdicionar.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionar.Location = New System.Drawing.Point(369, 240)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionar.TabIndex = 5
        Me.btAdicionar.Text = "A"
        Me.ToolTip1.SetToolTip(Me.btAdicionar, "Adicionar palavra chave")
        '
        'btApagar
        '
        Me.btApagar.CustomTemplate = "BtApagar_Style"
        Me.btApagar.Location = New System.Drawing.Point(369, 266)
        Me.btApagar.Name = "btApagar"
        Me.btApagar.RightToLeft = Gizmox.WebGUI.Forms.RightToLeft.Yes
        Me.btApagar.Size = New System.Drawing.Size(25, 25)
        Me.btApagar.TabIndex = 7
        Me.btApagar.Text = "X"
        Me.ToolTip1.SetToolTip(Me.btApagar, "Apagar palavras chave selecionadas")
        '
        'txtPublico
        '
        Me.txtPublico.AllowDrag = False
        Me.txtPublico.CustomTemplate = "TemporarioTextBox"
        Me.txtPublico.Enabled = False
        Me.txtPublico.Location = New System.Drawing.Point(139, 82)
        Me.txtPublico.Name = "txtPublico"
        Me.txtPublico.Size = New System.Drawing.Size(222, 20)
        Me.txtPublico.TabIndex = 2
        '
        'txtArea
        '
        Me.txtArea.AllowDrag = False
        Me.txtArea.CustomTemplate = "TemporarioTextBox"
        Me.txtArea.Enabled = False
        Me.txtArea.Location = New System.Drawing.Point(139, 46)
        Me.txtArea.Name = "txtArea"
        Me.txtArea.Size = New System.Drawing.Size(222, 20)
        Me.txtArea.TabIndex = 1
        '
        'txtManual
        '
        Me.txtManual.AllowDrag = False
        Me.txtManual.CustomTemplate = "TemporarioTextBox"
        Me.txtManual.Enabled = False
        Me.txtManual.Location = New System.Drawing.Point(139, 10)
        Me.txtManual.Name = "txtManual"
        Me.txtManual.Size = New System.Drawing.Size(222, 20)
        Me.txtManual.TabIndex = 0
        '
        'cmbPalavaChave
        '
        Me.cmbPalavaChave.AllowDrag = False
        Me.cmbPalavaChave.AutoCompleteMode = Gizmox.WebGUI.Forms.AutoCompleteMode.Suggest
        Me.cmbPalavaChave.AutoCompleteSource = Gizmox.WebGUI.Forms.AutoCompleteSource.ListItems
        Me.cmbPalavaChave.CustomTemplate = "TemporarioComboBox"
        Me.cmbPalavaChave.DropDownWidth = 200
        Me.cmbPalavaChave.FormattingEnabled = True
        Me.cmbPalavaChave.Location = New System.Drawing.Point(139, 242)
        Me.cmbPalavaChave.Name = "cmbPalavaChave"
        Me.cmbPalavaChave.Size = New System.Drawing.Size(222, 21)
        Me.cmbPalavaChave.TabIndex = 4
        '
        'lbCustomKeywords
        '
        Me.lbCustomKeywords.CustomTemplate = "TemporarioListBox"
        Me.lbCustomKeywords.Location = New System.Drawing.Point(139, 266)
        Me.lbCustomKeywords.Name = "lbCustomKeywords"
        Me.lbCustomKeywords.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiExtended
        Me.lbCustomKeywords.Size = New System.Drawing.Size(222, 95)
        Me.lbCustomKeywords.TabIndex = 6
        '
        'lbKeywords
        '
        Me.lbKeywords.CustomTemplate = "TemporarioListBox"
        Me.lbKeywords.Enabled = False
        Me.lbKeywords.Location = New System.Drawing.Point(139, 118)
        Me.lbKeywords.Name = "lbKeywords"
        Me.lbKeywords.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiExtended
        Me.lbKeywords.Size = New System.Drawing.Size(222, 108)
        Me.lbKeywords.TabIndex = 3
        '
        'lblCustomKeywords
        '
        Me.lblCustomKeywords.AutoSize = True
        Me.lblCustomKeywords.CustomTemplate = "TemporarioLegendasLeft"
        Me.lblCustomKeywords.Location = New System.Drawing.Point(10, 242)
        Me.lblCustomKeywords.Name = "lblCustomKeywords"
        Me.lblCustomKeywords.Size = New System.Drawing.Size(38, 13)
        Me.lblCustomKeywords.TabIndex = 4
        Me.lblCustomKeywords.Text = "Palavas chave extra"
        '
        'lblKeywords
        '
        Me.lblKeywords.AutoSize = True
        Me.lblKeywords.CustomTemplate = "TemporarioLegendasLeft"
        Me.lblKeywords.Location = New System.Drawing.Point(10, 118)
        Me.lblKeywords.Name = "lblKeywords"
        Me.lblKeywords.Size = New System.Drawing.Size(38, 13)
        Me.lblKeywords.TabIndex = 3
        Me.lblKeywords.Text = "Palavras chave"
        '
        'lblPublico
        '
        Me.lblPublico.AutoSize = True
        Me.lblPublico.CustomTemplate = "TemporarioLegendasLeft"
        Me.lblPublico.Location = New System.Drawing.Point(10, 86)
        Me.lblPublico.Name = "lblPublico"
        Me.lblPublico.Size = New System.Drawing.Size(38, 13)
        Me.lblPublico.TabIndex = 2
        Me.lblPublico.Text = "Público alvo"
        '
        'lblArea
        '
        Me.lblArea.AutoSize = True
        Me.lblArea.CustomTemplate = "TemporarioLegendasLeft"
        Me.lblArea.Location = New System.Drawing.Point(10, 50)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(38, 13)
        Me.lblArea.TabIndex = 1
        Me.lblArea.Text = "Área/Tópico"
        '
        'lblManual
        '
        Me.lblManual.AutoSize = True
        Me.lblManual.CustomTemplate = "TemporarioLegendasLeft"
        Me.lblManual.Location = New System.Drawing.Point(10, 14)
        Me.lblManual.Name = "lblManual"
        Me.lblManual.Size = New System.Drawing.Size(38, 13)
        Me.lblManual.TabIndex = 0
        Me.lblManual.Text = "Recurso"
        '
        'lblErr
        '
        Me.lblErr.CustomTemplate = "TemporarioLegendasLeft"
        Me.lblErr.Location = New System.Drawing.Point(136, 361)
        Me.lblErr.Name = "lblErr"
        Me.lblErr.Size = New System.Drawing.Size(225, 25)
        Me.lblErr.TabIndex = 4
        Me.lblErr.Text = "ERR"
        Me.lblErr.Visible = False
        '
        'EditarCustomKeywords
        '
        Me.Controls.Add(Me.lblErr)
        Me.Controls.Add(Me.lblManual)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.lblPublico)
        Me.Controls.Add(Me.lblKeywords)
        Me.Controls.Add(Me.lblCustomKeywords)
        Me.Controls.Add(Me.lbKeywords)
        Me.Controls.Add(Me.lbCustomKeywords)
        Me.Controls.Add(Me.cmbPalavaChave)
        Me.Controls.Add(Me.txtManual)
        Me.Controls.Add(Me.txtArea)
        Me.Controls.Add(Me.txtPublico)
        Me.Controls.Add(Me.btApagar)
        Me.Controls.Add(Me.btAdicionar)
        Me.MinimumSize = New System.Drawing.Size(413, 386)
        Me.Size = New System.Drawing.Size(413, 386)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btApagar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtPublico As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtArea As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtManual As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents cmbPalavaChave As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lbCustomKeywords As Gizmox.WebGUI.Forms.ListBox
    Friend WithEvents lbKeywords As Gizmox.WebGUI.Forms.ListBox
    Friend WithEvents lblCustomKeywords As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblKeywords As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPublico As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblArea As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblManual As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblErr As Gizmox.WebGUI.Forms.Label

End Class
End Namespace
