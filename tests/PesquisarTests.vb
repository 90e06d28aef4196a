Imports System.IO
Imports System.Windows.Forms
Imports ICSharpCode.SharpZipLib.Zip
Imports ManuaisAjuda.Forms
Imports MilaLia.Core.Shared
Imports Xunit

''' <summary>Jobs 1 to 4: the search control, loaded and used as a host and its user do.</summary>
Public Class PesquisarTests
    Implements IDisposable

    ''' <summary>
    ''' The fields below are set up again for every test instance, with the control shown through
    ''' the host and its parts looked up by name.
    ''' </summary>
    Private ReadOnly host As New Host()
    Private ReadOnly control As PesquisarManuaisAjuda = host.Show(New PesquisarManuaisAjuda())
    Private ReadOnly grid As DataGridView = Part(Of DataGridView)(control, "DGManuais")
    Private ReadOnly filtro As TextBox = Part(Of TextBox)(control, "txtFiltro")
    Private ReadOnly contador As Label = Part(Of Label)(control, "lbNotificacao")

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
    End Sub

    ''' <summary>Loads the manuals of three applications; sorted by area they are Fecho do ano,
    ''' Emissão de faturas, Inventário, Folha de ponto.</summary>
    Private Sub Carrega(Optional restricoes As IEnumerable(Of String) = Nothing, Optional texto As String = "")
        ' PopulateForm ignores repeated calls until _NeedRefresh is set, so the flag is raised
        ' before every reload.
        control._NeedRefresh = True
        control.PopulateForm(host.Csv, host.Manuais, {AppItem.Contabilidade, AppItem.Vencimentos, AppItem.Stocks}, restricoes, texto)
    End Sub

    Private Function Linha(titulo As String) As Integer
        ' Array.IndexOf returns -1 when no row has that title.
        Return Array.IndexOf(Column(grid, "dgtManual"), titulo)
    End Function

    Private Sub Clica(titulo As String, Optional coluna As String = "dgtManual")
        ' The cell is located by column name and manual title, so the clicks do not depend on the
        ' grid's row order.
        ClickCell(grid, grid.Columns(coluna).Index, Linha(titulo))
    End Sub

    <Fact>
    Public Sub PopulateFormListsTheApplicationsManualsSortedByArea()
        ' Only Contabilidade is loaded: two manuals, with area Contabilidade sorted before
        ' Faturação.
        control.PopulateForm(host.Csv, host.Manuais, AppItem.Contabilidade)

        Assert.Equal({"Contabilidade", "Faturação"}, Column(grid, "dgtAreaTopico"))
        Assert.Equal({"Fecho do ano", "Emissão de faturas"}, Column(grid, "dgtManual"))
        ' After a load nothing is ticked and the filter box holds its hint text instead of being
        ' empty.
        Assert.Equal("Recursos selecionados: 0", contador.Text)
        Assert.StartsWith("Para localizar um recurso", filtro.Text)
    End Sub

    <Fact>
    Public Sub AudienceRestrictionsApplyUnlessTheyHoldSupervisoresOrTodos()
        Carrega({"Colaboradores"})
        Assert.Equal({"Folha de ponto"}, Column(grid, "dgtManual"))
        Carrega({"Colaboradores", "Supervisores"})
        Assert.Equal(4, grid.RowCount)
        Carrega({"Todos"})
        Assert.Equal(4, grid.RowCount)
    End Sub

    <Fact>
    Public Sub AnInitialTextThatFindsOneManualTicksIt()
        ' A one-letter initial text does not filter the list.
        Carrega(texto:="x")
        Assert.Equal(4, grid.RowCount)

        ' When the initial text finds exactly one manual, that row is also ticked and the counter
        ' shows 1.
        Carrega(texto:="irc")
        Assert.Equal({"Fecho do ano"}, Column(grid, "dgtManual"))
        Assert.Equal({"True"}, Column(grid, "dgtEscolhido"))
        Assert.Equal("Recursos selecionados: 1", contador.Text)

        ' The two words find two manuals, and neither is ticked because the text found more than
        ' one.
        Carrega(texto:="fecho inventario")
        Assert.Equal({"False", "False"}, Column(grid, "dgtEscolhido"))
        Assert.Equal("Recursos selecionados: 0", contador.Text)
    End Sub

    <Fact>
    Public Sub PopulateFormDoesNothingAgainUntilNeedRefresh()
        control.PopulateForm(host.Csv, host.Manuais, AppItem.Contabilidade)
        ' This second call changes nothing, because _NeedRefresh was not set again, so the two
        ' Contabilidade rows remain.
        control.PopulateForm(host.Csv, host.Manuais, AppItem.Stocks)
        Assert.Equal(2, grid.RowCount)

        control._NeedRefresh = True
        control.PopulateForm(host.Csv, host.Manuais, AppItem.Stocks)
        Assert.Equal({"Inventário"}, Column(grid, "dgtManual"))
    End Sub

    <Fact>
    Public Sub SearchesByWordsAndQuotedPhrases()
        Carrega()
        ' The quoted phrase is one term and IRC is another, and a manual matching either term is
        ' listed.
        Type(filtro, """folha de ponto"" IRC", enter:=True)
        Assert.Equal({"Fecho do ano", "Folha de ponto"}, Column(grid, "dgtManual"))

        ' A phrase given twice still finds the one manual, with no duplicate row.
        Type(filtro, """irc"" ""irc""", enter:=True)
        Assert.Equal({"Fecho do ano"}, Column(grid, "dgtManual"))

        ' A quoted phrase must match in its given word order, so "ponto folha" finds nothing.
        Type(filtro, """ponto folha""", enter:=True)
        Assert.Equal(0, grid.RowCount)

        Type(filtro, "INVENTARIO")
        ' The Filtrar button runs the search as Enter does, and the accent-free upper-case word
        ' still finds Inventário.
        Part(Of Button)(control, "btFiltrar").PerformClick()
        Assert.Equal({"Inventário"}, Column(grid, "dgtManual"))
    End Sub

    <Fact>
    Public Sub AShortFilterKeepsTheListAndClearingBringsBackAllAndTheHint()
        filtro.Text = "irc"
        ' Focusing a box that holds real text leaves the text as it is.
        FocusOn(filtro)
        Assert.Equal("irc", filtro.Text)
        Carrega()
        Type(filtro, "irc", enter:=True)
        ' The short " x " is ignored and the previous result stays on screen.
        Type(filtro, " x ", enter:=True)
        Assert.Equal({"Fecho do ano"}, Column(grid, "dgtManual"))

        Part(Of Button)(control, "btLimpaFiltros").PerformClick()
        Assert.Equal(4, grid.RowCount)
        Assert.StartsWith("Para localizar um recurso", filtro.Text)

        ' The hint in the box is not searched for, so filtering after a clear keeps all four rows.
        Part(Of Button)(control, "btFiltrar").PerformClick()
        Assert.Equal(4, grid.RowCount)
    End Sub

    <Fact>
    Public Sub ClickingARowTogglesItsTickAndTheCounterFollows()
        Carrega()
        ' Three clicks on the same tick box toggle it on, off and on again.
        For vez = 1 To 3
            Clica("Fecho do ano", "dgtEscolhido")
        Next
        ' Focus moves to the download button before the tick column is read.
        FocusOn(Part(Of Button)(control, "btImprimir"))
        Assert.Equal({"True", "False", "False", "False"}, Column(grid, "dgtEscolhido"))
        Assert.Equal("Recursos selecionados: 1", contador.Text)

        ' Clicking the title cell also toggles the tick. Fecho do ano goes off while Inventário
        ' and Folha de ponto go on, leaving two ticked.
        Clica("Inventário", "dgtEscolhido")
        Clica("Folha de ponto")
        Clica("Fecho do ano")
        Assert.Equal({"False", "False", "True", "True"}, Column(grid, "dgtEscolhido"))
        Assert.Equal("Recursos selecionados: 2", contador.Text)

        Dim todos = Part(Of CheckBox)(control, "chbTodos")
        todos.Checked = True
        Assert.Equal({"True", "True", "True", "True"}, Column(grid, "dgtEscolhido"))
        Assert.Equal("Recursos selecionados: 4", contador.Text)
        todos.Checked = False
        Assert.Equal({"False", "False", "False", "False"}, Column(grid, "dgtEscolhido"))
        Assert.Equal("Recursos selecionados: 0", contador.Text)
    End Sub

    <Fact>
    Public Sub DownloadsOneTickedFileAsItselfAndSeveralAsAZipWithoutMissingFiles()
        Carrega()
        Dim descarregar = Part(Of Button)(control, "btImprimir")
        ' After a load the current cell is the tick box of the first manual read, Emissão de faturas.
        Clica("Emissão de faturas", "dgtEscolhido")
        FocusOn(descarregar)
        ' A single ticked manual is downloaded as its own file, with no zip.
        descarregar.PerformClick()
        Assert.Equal({"a.txt"}, Directory.GetFiles(host.Downloads).Select(AddressOf Path.GetFileName))
        Assert.Equal("manual A", File.ReadAllText(Path.Combine(host.Downloads, "a.txt")))

        ' Fecho do ano, Emissão de faturas and Inventário are now ticked. The zip holds only two
        ' entries, so a ticked manual whose file is missing is left out, and entry names keep
        ' their subfolder.
        Clica("Fecho do ano")
        Clica("Inventário")
        FocusOn(descarregar)
        descarregar.PerformClick()
        Using zip As New ZipFile(Path.Combine(host.Downloads, "Manuais.zip"))
            Dim conteudos = zip.Cast(Of ZipEntry).ToDictionary(Function(e) e.Name, Function(e) New StreamReader(zip.GetInputStream(e)).ReadToEnd())
            Assert.Equal({"sub/b.txt", "a.txt"}, conteudos.Keys)
            Assert.Equal({"manual B", "manual A"}, conteudos.Values)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickingARowDownloadsItsFile()
        Carrega()
        Clica("Fecho do ano")
        ' The double-clicked row's file is the only one downloaded, even though Fecho do ano is
        ' ticked.
        DoubleClickCell(grid, grid.Columns("dgtManual").Index, Linha("Folha de ponto"))

        Assert.Equal({"c.txt"}, Directory.GetFiles(host.Downloads).Select(AddressOf Path.GetFileName))
    End Sub
End Class
