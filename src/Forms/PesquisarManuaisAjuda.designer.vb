Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PesquisarManuaisAjuda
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
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.txtFiltro = New ManuaisAjuda.CustomControls.WaterMarkTextBox()
        Me.DGManuais = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtCodigoManual = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEscolhido = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtAreaTopico = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPublicoAlvo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtKeywords = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtManual = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataPublicacao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btFiltrar = New Gizmox.WebGUI.Forms.Button()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.chbTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btLimpaFiltros = New Gizmox.WebGUI.Forms.Button()
        Me.lbNotificacao = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGManuais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowDrag = False
        Me.txtFiltro.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.LightSteelBlue)
        Me.txtFiltro.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.txtFiltro.CustomTemplate = "TemporarioTextBox"
        Me.txtFiltro.ForeColor = System.Drawing.Color.DimGray
        Me.txtFiltro.Location = New System.Drawing.Point(30, 8)
        Me.txtFiltro.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.txtFiltro.Message = "Para localizar um recurso, introduza uma palavra-chave (tópico, parte do título, " & _
    "ou outro)"
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(640, 20)
        Me.txtFiltro.TabIndex = 0
        Me.txtFiltro.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'DGManuais
        '
        Me.DGManuais.AllowDrag = False
        Me.DGManuais.AllowUserToAddRows = False
        Me.DGManuais.AllowUserToDeleteRows = False
        Me.DGManuais.AllowUserToResizeColumns = False
        Me.DGManuais.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGManuais.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DGManuais.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGManuais.BackgroundColor = System.Drawing.Color.White
        Me.DGManuais.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGManuais.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Inset
        Me.DGManuais.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGManuais.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGManuais.ColumnHeadersHeight = 26
        Me.DGManuais.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtCodigoManual, Me.dgtEscolhido, Me.dgtAreaTopico, Me.dgtPublicoAlvo, Me.dgtKeywords, Me.dgtManual, Me.dgtDataPublicacao})
        Me.DGManuais.CustomTemplate = "TemporarioNovoStyle"
        Me.DGManuais.ItemsPerPage = 18
        Me.DGManuais.Location = New System.Drawing.Point(10, 37)
        Me.DGManuais.Name = "DGManuais"
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Gray
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGManuais.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGManuais.RowHeadersVisible = False
        Me.DGManuais.RowHeadersWidth = 50
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGManuais.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DGManuais.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGManuais.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGManuais.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGManuais.Size = New System.Drawing.Size(900, 327)
        Me.DGManuais.TabIndex = 0
        '
        'dgtCodigoManual
        '
        Me.dgtCodigoManual.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtCodigoManual.Name = "dgtCodigoManual"
        Me.dgtCodigoManual.ReadOnly = True
        Me.dgtCodigoManual.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtCodigoManual.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtCodigoManual.Visible = False
        '
        'dgtEscolhido
        '
        Me.dgtEscolhido.CanGroupBy = False
        Me.dgtEscolhido.HeaderText = " "
        Me.dgtEscolhido.MinimumWidth = 20
        Me.dgtEscolhido.Name = "dgtEscolhido"
        Me.dgtEscolhido.Width = 20
        '
        'dgtAreaTopico
        '
        Me.dgtAreaTopico.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtAreaTopico.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtAreaTopico.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtAreaTopico.FillWeight = 60.0!
        Me.dgtAreaTopico.HeaderText = "Área/tópico"
        Me.dgtAreaTopico.Name = "dgtAreaTopico"
        Me.dgtAreaTopico.ReadOnly = True
        Me.dgtAreaTopico.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        '
        'dgtPublicoAlvo
        '
        Me.dgtPublicoAlvo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtPublicoAlvo.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtPublicoAlvo.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPublicoAlvo.FillWeight = 80.0!
        Me.dgtPublicoAlvo.HeaderText = "Público-alvo"
        Me.dgtPublicoAlvo.Name = "dgtPublicoAlvo"
        Me.dgtPublicoAlvo.ReadOnly = True
        Me.dgtPublicoAlvo.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        '
        'dgtKeywords
        '
        Me.dgtKeywords.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtKeywords.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtKeywords.FillWeight = 120.0!
        Me.dgtKeywords.HeaderText = "Palavras-chave"
        Me.dgtKeywords.MinimumWidth = 100
        Me.dgtKeywords.Name = "dgtKeywords"
        Me.dgtKeywords.ReadOnly = True
        '
        'dgtManual
        '
        Me.dgtManual.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtManual.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtManual.FillWeight = 140.0!
        Me.dgtManual.HeaderText = "Recurso"
        Me.dgtManual.Name = "dgtManual"
        Me.dgtManual.ReadOnly = True
        '
        'dgtDataPublicacao
        '
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.Format = "d"
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.NullValue = Nothing
        DataGridViewCellStyle9.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtDataPublicacao.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtDataPublicacao.HeaderText = "Publicado em"
        Me.dgtDataPublicacao.MinimumWidth = 85
        Me.dgtDataPublicacao.Name = "dgtDataPublicacao"
        Me.dgtDataPublicacao.ReadOnly = True
        Me.dgtDataPublicacao.Width = 85
        '
        'btFiltrar
        '
        Me.btFiltrar.CustomTemplate = "BtPesquisar"
        Me.btFiltrar.Location = New System.Drawing.Point(675, 4)
        Me.btFiltrar.Name = "btFiltrar"
        Me.btFiltrar.Size = New System.Drawing.Size(25, 25)
        Me.btFiltrar.TabIndex = 2
        Me.btFiltrar.Text = "P"
        Me.ToolTip1.SetToolTip(Me.btFiltrar, "Pesquisar")
        '
        'btImprimir
        '
        Me.btImprimir.CustomTemplate = "BtImprime_Style"
        Me.btImprimir.Location = New System.Drawing.Point(887, 4)
        Me.btImprimir.Margin = New Gizmox.WebGUI.Forms.Padding(2, 1, 0, 0)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btImprimir.TabIndex = 0
        Me.btImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.btImprimir, "Descarregar")
        '
        'chbTodos
        '
        Me.chbTodos.AutoSize = True
        Me.chbTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chbTodos.Location = New System.Drawing.Point(12, 10)
        Me.chbTodos.Name = "chbTodos"
        Me.chbTodos.Size = New System.Drawing.Size(15, 14)
        Me.chbTodos.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.chbTodos, "Seleccionar todos os recursos da lista")
        '
        'btLimpaFiltros
        '
        Me.btLimpaFiltros.CustomTemplate = "BtLimpar"
        Me.btLimpaFiltros.Location = New System.Drawing.Point(700, 4)
        Me.btLimpaFiltros.Name = "btLimpaFiltros"
        Me.btLimpaFiltros.Size = New System.Drawing.Size(25, 25)
        Me.btLimpaFiltros.TabIndex = 7
        Me.btLimpaFiltros.Text = "L"
        Me.ToolTip1.SetToolTip(Me.btLimpaFiltros, "Limpar pesquisa")
        '
        'lbNotificacao
        '
        Me.lbNotificacao.CustomTemplate = "TemporarioLegendas"
        Me.lbNotificacao.Location = New System.Drawing.Point(725, 10)
        Me.lbNotificacao.Name = "lbNotificacao"
        Me.lbNotificacao.Size = New System.Drawing.Size(160, 15)
        Me.lbNotificacao.TabIndex = 9
        Me.lbNotificacao.Tag = "Recursos selecionados: {0}"
        Me.lbNotificacao.Text = "Recursos selecionados: {0}"
        '
        'PesquisarManuaisAjuda
        '
        Me.Controls.Add(Me.lbNotificacao)
        Me.Controls.Add(Me.btLimpaFiltros)
        Me.Controls.Add(Me.chbTodos)
        Me.Controls.Add(Me.btImprimir)
        Me.Controls.Add(Me.btFiltrar)
        Me.Controls.Add(Me.txtFiltro)
        Me.Controls.Add(Me.DGManuais)
        Me.Size = New System.Drawing.Size(923, 376)
        CType(Me.DGManuais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents dgtAreaTopico As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPublicoAlvo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents txtFiltro As ManuaisAjuda.CustomControls.WaterMarkTextBox
    Private WithEvents dgtCodigoManual As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents DGManuais As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents btFiltrar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtEscolhido As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chbTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents btLimpaFiltros As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lbNotificacao As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtManual As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataPublicacao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtKeywords As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
