Imports System.Drawing
Imports System.Windows.Forms
Imports Gizmox.WebGUI.Common.Resources
Imports ManuaisAjuda
Imports ManuaisAjuda.Forms
Imports ManuaisAjuda.Manuais
Imports MilaLia.Core.Shared
Imports Xunit

''' <summary>Jobs 5 to 9: the keywords grid and the editor, as a host and its user use them.</summary>
Public Class KeywordsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own Host: a
    ''' fresh temporary folder, CSV and storage folder, deleted again by Dispose below.
    ''' </summary>
    Private ReadOnly host As New Host()

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
    End Sub

    ''' <summary>A shown grid of all manuals: sorted by area they are Fecho do ano, Emissão de
    ''' faturas, Inventário, Folha de ponto.</summary>
    Private Function Gerir() As GerirCustomKeywords
        Dim control = host.Show(New GerirCustomKeywords())
        control.PopulateForm(host.Csv)
        Return control
    End Function

    Private Shared Function Grid(control As Control) As DataGridView
        Return Part(Of DataGridView)(control, "DGManuais")
    End Function

    Private Shared Sub Edita(control As GerirCustomKeywords, linha As Integer, texto As String)
        EditCell(Grid(control), Grid(control).Columns("dgtCustomKeywords").Index, linha, texto)
    End Sub

    Private Function Manual(codigo As String) As Manual
        ' Reads the manuals from the CSV through the view model, which also sees extra keywords a
        ' save has stored; Single throws unless exactly one manual has the code.
        Return New PesquisarManuaisAjudaVM(host.Csv).DaListaManuais().Single(Function(m) m.Codigo = codigo)
    End Function

    <Fact>
    Public Sub TheGridListsEveryManualWithItsStoredExtraKeywords()
        Dim editor As New EditarCustomKeywords()
        ' The editor saves without being shown and with no suggestions, so M2 already has the
        ' extra keyword auditoria in storage when the grid loads below.
        editor.PopulateForm(Manual("M2"), Nothing)
        Part(Of ComboBox)(editor, "cmbPalavaChave").Text = "auditoria"
        Part(Of Button)(editor, "btAdicionar").PerformClick()
        editor.Gravar()

        Dim control = Gerir()
        Dim dg = Grid(control)
        ' Four rows come from six CSV lines: M5 and M6 are left out, while M3 with its unreadable
        ' date and M4 with its missing file stay. Rows follow the areas, as the assert after next
        ' shows.
        Assert.Equal({"Fecho do ano", "Emissão de faturas", "Inventário", "Folha de ponto"}, Column(dg, "dgtManual"))
        ' Applications given as numbers are shown by description: M1's "faturacao,1" becomes
        ' "faturacao,contabilidade", and M3's "2" becomes "vencimentos".
        Assert.Equal({"contabilidade", "faturacao,contabilidade", "stocks", "vencimentos"}, Column(dg, "dgtAplicacao"))
        Assert.Equal({"Contabilidade", "Faturação", "Stocks", "Vencimentos"}, Column(dg, "dgtAreaTopico"))
        Assert.Equal("Supervisores", Column(dg, "dgtPublicoAlvo")(0))
        Assert.Equal("inventário", Column(dg, "dgtKeywords")(2))
        ' Only the first row, M2, shows the keyword saved above; the others have none.
        Assert.Equal({"auditoria", "", "", ""}, Column(dg, "dgtCustomKeywords"))
        Assert.True(dg.Columns("dgtEditar").Visible)
        Assert.Contains("""Mais palavras-chave""", Part(Of Label)(control, "lblAjuda").Text)
    End Sub

    <Fact>
    Public Sub WithoutStorageTheEditColumnIsHiddenAndNothingIsSaved()
        ' Host set a storage folder; clearing it here, before the grid is made, leaves the control
        ' without storage.
        Environment.SetEnvironmentVariable("GALMELIO_STORAGE", Nothing)
        Dim control = Gerir()
        ' The edit still goes into the cell, yet with no storage Gravar returns False.
        Edita(control, 0, "auditoria")

        Assert.False(Grid(control).Columns("dgtEditar").Visible)
        Assert.False(control.Gravar())
    End Sub

    <Fact>
    Public Sub EditedExtraKeywordsDropKnownOnesAndAreSavedAndFound()
        Dim control = Gerir()
        Dim gravou As Boolean
        AddHandler control.GravouKeywords, Sub() gravou = True
        ' irc matches M2's own keyword IRC despite the case, so it is dropped and named in lblErr;
        ' the second auditoria and the space before the first go too, leaving just "auditoria" in
        ' the cell.
        Edita(control, 0, "irc, auditoria,auditoria")

        Dim erro = Part(Of Label)(control, "lblErr")
        Assert.True(erro.Visible)
        Assert.Equal("Estas palavras-chave já existiam: irc", erro.Text)
        Part(Of Button)(control, "btLimpaFiltros").PerformClick()
        Assert.Equal("auditoria", Column(Grid(control), "dgtCustomKeywords")(0))
        Assert.True(control.Gravar())
        Assert.True(gravou)

        ' Set so that the second PopulateForm loads again; the CSV has no auditoria, so the value
        ' the row then shows comes back from storage.
        control._NeedRefresh = True
        control.PopulateForm(host.Csv)
        Assert.Equal("auditoria", Column(Grid(control), "dgtCustomKeywords")(0))
        Dim pesquisa = host.Show(New PesquisarManuaisAjuda())
        ' Loaded from the same CSV for Contabilidade, the search finds M2 by its extra keyword
        ' alone, since auditoria is in none of the CSV's keyword lists.
        pesquisa.PopulateForm(host.Csv, host.Manuais, AppItem.Contabilidade, Nothing, "auditoria")
        Assert.Equal({"Fecho do ano"}, Column(Grid(pesquisa), "dgtManual"))
    End Sub

    <Fact>
    Public Sub SearchingTheGridByWordsAndPhrases()
        Dim control = host.Show(New GerirCustomKeywords())
        Dim filtro = Part(Of TextBox)(control, "txtFiltro")
        ' Text typed before the first PopulateForm doesn't narrow that load: all four manuals are
        ' listed.
        Type(filtro, "x")
        control.PopulateForm(host.Csv)
        Assert.Equal(4, Grid(control).RowCount)

        ' Matching ignores accents: the phrase "nota de credito" finds M1's "nota de crédito" and
        ' the word inventario finds M4's "inventário". A manual matching either term is listed, in
        ' grid order.
        Type(filtro, """nota de credito"" inventario", enter:=True)
        Assert.Equal({"Emissão de faturas", "Inventário"}, Column(Grid(control), "dgtManual"))
        ' The same phrase twice still finds M2, whose keyword is written IRC, so the match also
        ' ignores case.
        Type(filtro, """irc"" ""irc""", enter:=True)
        Assert.Equal({"Fecho do ano"}, Column(Grid(control), "dgtManual"))

        Part(Of Button)(control, "btLimpaFiltros").PerformClick()
        Assert.Equal(4, Grid(control).RowCount)
    End Sub

    <Fact>
    Public Sub ThePencilOrADoubleClickAsksToEditTheManualWithTheOtherRowsKeywords()
        Dim control = Gerir()
        Dim dg = Grid(control)
        Edita(control, 0, "auditoria")
        Edita(control, 1, "sessao")
        Dim pedido As Manual = Nothing
        Dim sugestoes As String() = Nothing
        AddHandler control.EditarManual, Sub(m, s)
                                             pedido = m
                                             sugestoes = s.ToArray()
                                         End Sub

        ' A click on an ordinary cell raises no EditarManual; one on the edit cell of the same row
        ' does.
        ClickCell(dg, dg.Columns("dgtManual").Index, 0)
        Assert.Null(pedido)
        ClickCell(dg, dg.Columns("dgtEditar").Index, 0)
        Assert.Equal("M2", pedido.Codigo)
        ' The suggestions are the other rows' extra keywords: for M2 they hold M1's sessao but not
        ' M2's own auditoria.
        Assert.Equal({"sessao"}, sugestoes)
        ' A double click on any cell of row 1, M1, raises the request too, now suggesting M2's
        ' auditoria.
        DoubleClickCell(dg, dg.Columns("dgtManual").Index, 1)
        Assert.Equal("M1", pedido.Codigo)
        Assert.Equal({"auditoria"}, sugestoes)

        pedido.CustomKeywords = New Keywords("nova")
        ' ActualizaManual writes the manual's new keywords into its own row, the second, and
        ' leaves the others as they were.
        control.ActualizaManual(pedido)
        Assert.Equal({"auditoria", "nova", "", ""}, Column(dg, "dgtCustomKeywords"))

        ' A double click on the keywords cell opens no cell edit that outlives the editor's save.
        DoubleClickCell(dg, dg.Columns("dgtCustomKeywords").Index, 2)
        Assert.Equal("M4", pedido.Codigo)
        pedido.CustomKeywords = New Keywords("contagem")
        control.ActualizaManual(pedido)
        ' The focus goes to a button first, as a click on it would move it; the save must then
        ' keep contagem both in row 2 and in storage.
        FocusOn(Part(Of Button)(control, "btFiltrar"))
        Assert.True(control.Gravar())
        Assert.Equal("contagem", Column(dg, "dgtCustomKeywords")(2))
        Assert.Equal({"contagem"}, Manual("M4").CustomKeywords.Items)
    End Sub

    <Fact>
    Public Sub TheEditorAddsDeletesAndSavesExtraKeywords()
        Dim m2 = Manual("M2")
        ' Set on this object only; nothing is stored for M2 yet.
        m2.CustomKeywords = New Keywords("auditoria")
        Dim editor = host.Show(New EditarCustomKeywords())
        editor.PopulateForm(m2, {"sessao"})
        Dim alteracoes As Integer
        Dim gravado As Manual = Nothing
        AddHandler editor.AlterouKeywords, Sub() alteracoes += 1
        AddHandler editor.GravouKeywords, Sub(m) gravado = m
        Dim palavra = Part(Of ComboBox)(editor, "cmbPalavaChave")
        Dim extra = Part(Of ListBox)(editor, "lbCustomKeywords")
        Dim erro = Part(Of Label)(editor, "lblErr")
        Dim adicionar = Part(Of Button)(editor, "btAdicionar")

        Assert.Equal({"Fecho do ano", "Contabilidade", "Supervisores"}, {"txtManual", "txtArea", "txtPublico"}.Select(Function(n) Part(Of TextBox)(editor, n).Text))
        ' The built-in keywords are sorted before comparing, so their order in the list is not
        ' part of the check.
        Assert.Equal({"fecho", "IRC"}, Part(Of ListBox)(editor, "lbKeywords").Items.Cast(Of String).OrderBy(Function(k) k))
        Assert.Equal({"auditoria"}, extra.Items.Cast(Of String))
        ' The combo offers exactly the suggestions passed to PopulateForm.
        Assert.Equal({"sessao"}, palavra.Items.Cast(Of String))

        ' Three adds are refused: a blank word, irc against the built-in IRC, and AUDITORIA
        ' against the extra auditoria. Case is ignored, and the label keeps only the last
        ' refusal's message.
        For Each repetida In {"   ", "irc", "AUDITORIA"}
            palavra.Text = repetida
            adicionar.PerformClick()
        Next
        Assert.Equal("A palavra-chave ""AUDITORIA"" já existe.", erro.Text)
        palavra.Text = "sessao"
        adicionar.PerformClick()
        ' Adding a suggestion clears the error and moves the word from the combo to the extra
        ' list, which empties the combo here.
        Assert.False(erro.Visible)
        Assert.Equal({"auditoria", "sessao"}, extra.Items.Cast(Of String))
        Assert.Empty(palavra.Items)

        extra.SetSelected(0, True)
        Part(Of Button)(editor, "btApagar").PerformClick()
        Assert.Equal({"sessao"}, extra.Items.Cast(Of String))
        ' Deleting an extra keyword puts it back among the suggestions.
        Assert.Equal({"auditoria"}, palavra.Items.Cast(Of String))
        ' Only the accepted add and the delete raised AlterouKeywords; the three refusals did not.
        Assert.Equal(2, alteracoes)

        Assert.True(editor.Gravar())
        ' GravouKeywords passes the very object given to PopulateForm, updated in place, and a
        ' fresh read of the CSV sees the stored keyword too.
        Assert.Same(m2, gravado)
        Assert.Equal({"sessao"}, m2.CustomKeywords.Items)
        Assert.Equal({"sessao"}, Manual("M2").CustomKeywords.Items)

        Dim vazio As New EditarCustomKeywords()
        ' With no manual there is nothing to save: CanSave is False and Gravar returns False.
        vazio.PopulateForm(Nothing)
        Assert.False(vazio.CanSave)
        Assert.False(vazio.Gravar())
    End Sub

    <Fact>
    Public Sub SetCustomTemplateSkinsEachControlAndItsParts()
        Dim pesquisa As New PesquisarManuaisAjuda()
        ' The skins go, in order, to the control itself, lbNotificacao, DGManuais, chbTodos and
        ' the three buttons, one each.
        pesquisa.SetCustomTemplate("F", "L", "DG", "CB", "BP", "BL", "BD")
        Assert.Equal({"F", "L", "DG", "CB", "BP", "BL", "BD"}, Skins(pesquisa, "lbNotificacao", "DGManuais", "chbTodos", "btFiltrar", "btLimpaFiltros", "btImprimir"))

        Dim editor As New EditarCustomKeywords()
        editor.SetCustomTemplate("F", "L", "E", "T", "C", "LB", "BA", "BX")
        ' The second skin goes to five labels, the third to lblErr alone, the fourth to all three
        ' text boxes and the sixth to both list boxes.
        Assert.Equal({"F", "L", "L", "L", "L", "L", "E", "T", "T", "T", "C", "LB", "LB", "BA", "BX"},
                     Skins(editor, "lblManual", "lblArea", "lblPublico", "lblKeywords", "lblCustomKeywords", "lblErr", "txtManual", "txtArea", "txtPublico",
                           "cmbPalavaChave", "lbKeywords", "lbCustomKeywords", "btAdicionar", "btApagar"))

        ' A real 4-by-4 image is written because ResourceHandle loads its file when it is built.
        Dim icone = IO.Path.Combine(host.Folder, "editar.png")
        Using imagem As New Bitmap(4, 4)
            imagem.Save(icone)
        End Using
        Dim lapis As New ResourceHandle(icone)
        Dim gerir = host.Show(New GerirCustomKeywords())
        gerir.SetCustomTemplate("F", "DG", "L", "E", "BP", "BL", lapis)
        gerir.PopulateForm(host.Csv)
        Assert.Equal({"F", "DG", "L", "E", "BP", "BL"}, Skins(gerir, "DGManuais", "lblAjuda", "lblErr", "btFiltrar", "btLimpaFiltros"))
        ' Every row's edit cell holds the very handle passed in, not a copy.
        Assert.All(Grid(gerir).Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Same(lapis, r.Cells("dgtEditar").Value))
    End Sub

    ''' <summary>The control's own template, then those of the named parts.</summary>
    Private Shared Function Skins(control As Object, ParamArray parts As String()) As String()
        ' control is typed Object, so CustomTemplate is read by late binding, which works for each
        ' of the control types checked here.
        Return {CStr(control.CustomTemplate)}.Concat(parts.Select(Function(n) CStr(CObj(Part(Of Control)(control, n)).CustomTemplate))).ToArray()
    End Function
End Class
