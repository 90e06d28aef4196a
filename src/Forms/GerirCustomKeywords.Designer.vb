Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GerirCustomKeywords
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGManuais = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtCodigoManual = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAplicacao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAreaTopico = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPublicoAlvo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtManual = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtKeywords = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCustomKeywords = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btFiltrar = New Gizmox.WebGUI.Forms.Button()
        Me.btLimpaFiltros = New Gizmox.WebGUI.Forms.Button()
        Me.lblAjuda = New Gizmox.WebGUI.Forms.Label()
        Me.txtFiltro = New ManuaisAjuda.CustomControls.WaterMarkTextBox()
        Me.lblErr = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGManuais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGManuais
        '
        Me.DGManuais.AllowDrag = False
        Me.DGManuais.AllowUserToAddRows = False
        Me.DGManuais.AllowUserToDeleteRows = False
        Me.DGManuais.AllowUserToResizeColumns = False
        Me.DGManuais.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGManuais.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGManuais.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGManuais.BackgroundColor = System.Drawing.Color.White
        Me.DGManuais.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGManuais.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGManuais.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGManuais.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGManuais.ColumnHeadersHeight = 26
        Me.DGManuais.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtCodigoManual, Me.dgtAplicacao, Me.dgtAreaTopico, Me.dgtPublicoAlvo, Me.dgtManual, Me.dgtKeywords, Me.dgtCustomKeywords, Me.dgtEditar})
        Me.DGManuais.CustomTemplate = "TemporarioNovoStyle"
        Me.DGManuais.ItemsPerPage = 18
        Me.DGManuais.Location = New System.Drawing.Point(10, 37)
        Me.DGManuais.Name = "DGManuais"
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Gray
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGManuais.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DGManuais.RowHeadersVisible = False
        Me.DGManuais.RowHeadersWidth = 50
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGManuais.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.DGManuais.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGManuais.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGManuais.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGManuais.Size = New System.Drawing.Size(900, 300)
        Me.DGManuais.TabIndex = 0
        '
        'dgtCodigoManual
        '
        Me.dgtCodigoManual.CanGroupBy = False
        Me.dgtCodigoManual.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtCodigoManual.Name = "dgtCodigoManual"
        Me.dgtCodigoManual.ReadOnly = True
        Me.dgtCodigoManual.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtCodigoManual.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtCodigoManual.Visible = False
        '
        'dgtAplicacao
        '
        Me.dgtAplicacao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtAplicacao.CanGroupBy = False
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtAplicacao.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtAplicacao.FillWeight = 80.0!
        Me.dgtAplicacao.HeaderText = "Programa"
        Me.dgtAplicacao.Name = "dgtAplicacao"
        Me.dgtAplicacao.ReadOnly = True
        '
        'dgtAreaTopico
        '
        Me.dgtAreaTopico.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtAreaTopico.CanGroupBy = False
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtAreaTopico.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtAreaTopico.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtAreaTopico.FillWeight = 80.0!
        Me.dgtAreaTopico.HeaderText = "Área/tópico"
        Me.dgtAreaTopico.Name = "dgtAreaTopico"
        Me.dgtAreaTopico.ReadOnly = True
        Me.dgtAreaTopico.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        '
        'dgtPublicoAlvo
        '
        Me.dgtPublicoAlvo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtPublicoAlvo.CanGroupBy = False
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtPublicoAlvo.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtPublicoAlvo.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPublicoAlvo.HeaderText = "Público-alvo"
        Me.dgtPublicoAlvo.Name = "dgtPublicoAlvo"
        Me.dgtPublicoAlvo.ReadOnly = True
        Me.dgtPublicoAlvo.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        '
        'dgtManual
        '
        Me.dgtManual.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtManual.CanGroupBy = False
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtManual.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtManual.HeaderText = "Recurso"
        Me.dgtManual.Name = "dgtManual"
        Me.dgtManual.ReadOnly = True
        '
        'dgtKeywords
        '
        Me.dgtKeywords.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtKeywords.CanGroupBy = False
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle11.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtKeywords.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtKeywords.FillWeight = 120.0!
        Me.dgtKeywords.HeaderText = "Palavras-chave"
        Me.dgtKeywords.MinimumWidth = 100
        Me.dgtKeywords.Name = "dgtKeywords"
        Me.dgtKeywords.ReadOnly = True
        '
        'dgtCustomKeywords
        '
        Me.dgtCustomKeywords.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtCustomKeywords.FillWeight = 120.0!
        Me.dgtCustomKeywords.HeaderText = "Mais palavras-chave"
        Me.dgtCustomKeywords.Name = "dgtCustomKeywords"
        '
        'dgtEditar
        '
        Me.dgtEditar.AllowRowFiltering = False
        Me.dgtEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEditar.HeaderText = " "
        Me.dgtEditar.MinimumWidth = 25
        Me.dgtEditar.Name = "dgtEditar"
        Me.dgtEditar.Width = 25
        '
        'btFiltrar
        '
        Me.btFiltrar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btFiltrar.CustomTemplate = "BtPesquisar"
        Me.btFiltrar.Location = New System.Drawing.Point(860, 6)
        Me.btFiltrar.Name = "btFiltrar"
        Me.btFiltrar.Size = New System.Drawing.Size(25, 25)
        Me.btFiltrar.TabIndex = 2
        Me.btFiltrar.Text = "P"
        Me.ToolTip1.SetToolTip(Me.btFiltrar, "Pesquisar")
        '
        'btLimpaFiltros
        '
        Me.btLimpaFiltros.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btLimpaFiltros.CustomTemplate = "BtLimpar"
        Me.btLimpaFiltros.Location = New System.Drawing.Point(885, 6)
        Me.btLimpaFiltros.Name = "btLimpaFiltros"
        Me.btLimpaFiltros.Size = New System.Drawing.Size(25, 25)
        Me.btLimpaFiltros.TabIndex = 7
        Me.btLimpaFiltros.Text = "L"
        Me.ToolTip1.SetToolTip(Me.btLimpaFiltros, "Limpar pesquisa")
        '
        'lblAjuda
        '
        Me.lblAjuda.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblAjuda.AutoSize = True
        Me.lblAjuda.Location = New System.Drawing.Point(10, 353)
        Me.lblAjuda.Name = "lblAjuda"
        Me.lblAjuda.Size = New System.Drawing.Size(38, 13)
        Me.lblAjuda.TabIndex = 1
        Me.lblAjuda.Tag = "* Para adicionar/editar palavras-chave, faça duplo clique na célula respetiva da c" & _
            "oluna ""{0}"" ou clique no lápis da linha que pretende editar"
        Me.lblAjuda.Text = "* Para adicionar/editar palavras-chave, faça duplo clique na célula respetiva da c" & _
            "oluna ""{0}"" ou clique no lápis da linha que pretende editar"
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowDrag = False
        Me.txtFiltro.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtFiltro.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.LightSteelBlue)
        Me.txtFiltro.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.txtFiltro.CustomTemplate = "TemporarioTextBox"
        Me.txtFiltro.ForeColor = System.Drawing.Color.DimGray
        Me.txtFiltro.Location = New System.Drawing.Point(10, 8)
        Me.txtFiltro.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.txtFiltro.MaxLength = -1
        Me.txtFiltro.Message = "Para localizar um recurso, introduza uma palavra-chave (tópico, parte do título," & _
            " ou outro)"
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(836, 20)
        Me.txtFiltro.TabIndex = 0
        Me.txtFiltro.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'lblErr
        '
        Me.lblErr.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblErr.AutoSize = True
        Me.lblErr.Location = New System.Drawing.Point(10, 369)
        Me.lblErr.Name = "lblErr"
        Me.lblErr.Size = New System.Drawing.Size(38, 13)
        Me.lblErr.TabIndex = 8
        Me.lblErr.Text = "Err"
        Me.lblErr.Visible = False
        '
        'GerirCustomKeywords
        '
        Me.Controls.Add(Me.lblErr)
        Me.Controls.Add(Me.btLimpaFiltros)
        Me.Controls.Add(Me.btFiltrar)
        Me.Controls.Add(Me.txtFiltro)
        Me.Controls.Add(Me.lblAjuda)
        Me.Controls.Add(Me.DGManuais)
        Me.MinimumSize = New System.Drawing.Size(700, 250)
        Me.Size = New System.Drawing.Size(923, 385)
        CType(Me.DGManuais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DGManuais As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgtManual As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtKeywords As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtCustomKeywords As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtAplicacao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAreaTopico As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtPublicoAlvo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtCodigoManual As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblAjuda As Gizmox.WebGUI.Forms.Label
    Private WithEvents txtFiltro As ManuaisAjuda.CustomControls.WaterMarkTextBox
    Friend WithEvents btFiltrar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btLimpaFiltros As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblErr As Gizmox.WebGUI.Forms.Label

End Class
End Namespace
