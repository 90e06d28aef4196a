Imports ManuaisAjuda
Imports ManuaisAjuda.Forms
Imports ManuaisAjuda.Manuais
Imports MilaLia.Core.Shared
Imports System.Windows.Forms
Imports Xunit

''' <summary>Job 10: the view model, Manual, Keywords and the application conversions, from code.</summary>
Public Class ModelTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so every test gets its own host and
    ''' Dispose releases it after that test.
    ''' </summary>
    Private ReadOnly host As New Host()

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
    End Sub

    ''' <summary>
    ''' Sorting the codes keeps the assertions independent of the order in which the view model
    ''' returns manuals.
    ''' </summary>
    Private Shared Function Codigos(manuais As IEnumerable(Of Manual)) As String()
        Return manuais.Select(Function(m) m.Codigo).OrderBy(Function(c) c).ToArray()
    End Function

    <Fact>
    Public Sub LoadsTheCsvSkippingTheHeaderAndMalformedLines()
        ' With only the CSV path there is no application or audience filter, so every valid line
        ' becomes a manual.
        Dim manuais = New PesquisarManuaisAjudaVM(host.Csv).DaListaManuais()

        Assert.Equal({"M1", "M2", "M3", "M4"}, Codigos(manuais))
        Dim m1 = manuais.Single(Function(m) m.Codigo = "M1")
        Assert.Equal({"a.txt", "Faturação", "Emissão de faturas", "Manual"}, {m1.NomeFicheiro, m1.Area, m1.Nome, m1.Tipo})
        ' The audience and keyword items are sorted first, so the test does not rely on the order
        ' Items returns them in.
        Assert.Equal({"Gestores", "Técnicos"}, m1.PublicoAlvo.Items.OrderBy(Function(k) k))
        Assert.Equal({"fatura", "nota de crédito"}, m1.Keywords.Items.OrderBy(Function(k) k))
        Assert.Equal(New Date(2024, 6, 20), m1.DataPublicacao.Value)
        ' The application list keeps the order it has in the file, so Faturacao comes before
        ' Contabilidade here.
        Assert.Equal({AppItem.Faturacao, AppItem.Contabilidade}, m1.Aplicacoes.ToArray())
        ' M3 has no usable publication date, so DataPublicacao stays Nothing instead of holding a
        ' default date.
        Assert.Null(manuais.Single(Function(m) m.Codigo = "M3").DataPublicacao)
        ' Union uses the default equality comparer, so a count of 4 means manuals built by two
        ' separate loads compare equal.
        Assert.Equal(4, manuais.Union(New PesquisarManuaisAjudaVM(host.Csv).DaListaManuais()).Count())
        ' A CSV path that does not exist yields an empty list rather than an exception.
        Assert.Empty(New PesquisarManuaisAjudaVM(host.Csv & ".missing").DaListaManuais())
    End Sub

    <Fact>
    Public Sub FiltersByApplicationAndAudience()
        Assert.Equal({"M1", "M2"}, Codigos(New PesquisarManuaisAjudaVM(host.Csv, AppItem.Contabilidade).DaListaManuais()))
        ' With several applications a manual is kept if it belongs to any of them.
        Assert.Equal({"M3", "M4"}, Codigos(New PesquisarManuaisAjudaVM(host.Csv, {AppItem.Vencimentos, AppItem.Stocks}).DaListaManuais()))
        ' The audience is matched without regard to case, so "gestores" finds M1's "Gestores".
        Assert.Equal({"M1"}, Codigos(New PesquisarManuaisAjudaVM(host.Csv, AppItem.Contabilidade, {"gestores"}).DaListaManuais()))
        Assert.Equal({"M1", "M2"}, Codigos(New PesquisarManuaisAjudaVM(host.Csv, {AppItem.Contabilidade}, {"Gestores", "Supervisores"}).DaListaManuais()))
    End Sub

    <Fact>
    Public Sub ListsTheManualsMatchingAnyTerm()
        Dim vm As New PesquisarManuaisAjudaVM(host.Csv)

        ' The terms are combined with OR and matched ignoring case and accents, so "FERIAS" counts
        ' as a match.
        Assert.Equal({"M2", "M3"}, Codigos(vm.DaListaManuais({"irc", "FERIAS"})))
        ' An empty term array applies no filter and returns all four manuals.
        Assert.Equal({"M1", "M2", "M3", "M4"}, Codigos(vm.DaListaManuais(New String() {})))
        ' Each call builds a new collection, so two calls never return the same instance.
        Assert.NotSame(vm.DaListaManuais(), vm.DaListaManuais(Nothing))
    End Sub

    <Fact>
    Public Sub ContemTermosSearchesEveryFieldIgnoringAccentsAndCase()
        ' The arguments are code, file name, area, title, type, audience, keywords, publication
        ' date with a time, applications and extra keywords.
        Dim m As New Manual("M9", "m.pdf", "Faturação", "Guia do Portal", "Manual", {"Gestores"}, {"nota de crédito"},
                            New Date(2024, 6, 20, 15, 30, 0), {AppItem.Vencimentos}, {"Auditoria"})

        ' The term is trimmed and compared without case or accents, so " FATURACAO " matches
        ' "Faturação".
        Assert.True(m.ContemTermo(" FATURACAO "))         ' area
        Assert.True(m.ContemTermo("portal"))              ' title
        ' The date is compared as yyyy-MM-dd, so the 15:30 time does not stop "2024-06-20" from
        ' matching.
        Assert.True(m.ContemTermo("2024-06-20"))          ' publication date, whatever the time
        Assert.True(m.ContemTermo("vencimentos"))         ' application description
        ' Matching is by substring, so "gestor" finds "Gestores".
        Assert.True(m.ContemTermo("gestor"))              ' audience
        Assert.True(m.ContemTermo("credito"))             ' keywords
        Assert.True(m.ContemTermo("auditoria"))           ' extra keywords
        Assert.False(m.ContemTermo("2024-06-21"))
        Assert.False(m.ContemTermo("contabilidade"))
        ' When the first argument is False one matching term is enough; when it is True every term
        ' has to match.
        Assert.True(m.ContemTermos(False, "inexistente", "portal"))
        Assert.False(m.ContemTermos(True, "portal", "inexistente"))
        Assert.True(m.ContemTermos(True, "portal", "gestores"))
        ' An empty term list gives False even in any-term mode.
        Assert.False(m.ContemTermos(False, New String() {}))
    End Sub

    <Fact>
    Public Sub KeywordsAreTrimmedDistinctAndMatchedAsAccentFreeSubstrings()
        ' The items are trimmed, and empty, blank and repeated entries are dropped, leaving two.
        Dim k As New Keywords(" Faturação eletrónica ", "", "IRC", "IRC", "  ")

        Assert.Equal({"Faturação eletrónica", "IRC"}, k.Items.OrderBy(Function(w) w))
        Assert.True(k.HasKeyword("FATURA"))
        Assert.True(k.HasKeywords(True, "eletronica", "irc"))
        Assert.False(k.HasKeywords(True, "irc", "iva"))
        Assert.True(k.HasKeywords(False, "iva", "irc"))
        Assert.False(k.HasKeywords(False, New String() {}))
        ' RemoveKeyword trims its argument, so " IRC " removes "IRC".
        k.RemoveKeyword(" IRC ")
        Assert.Equal("Faturação eletrónica", k.ToString())
        ' A Nothing sequence gives an empty set whose text is the empty string.
        Assert.Equal("", New Keywords(CType(Nothing, IEnumerable(Of String))).ToString())
    End Sub

    <Fact>
    Public Sub ConvertsApplicationNumbersAndDescriptions()
        ' "1" becomes Contabilidade by number, and " faturacao " is trimmed and matched by
        ' description. 99, "desconhecida" and the capitalised "Stocks" are all dropped.
        Assert.Equal({AppItem.Contabilidade, AppItem.Faturacao, AppItem.Contabilidade},
                     Manual.ConverteParaListaAplicacoes("1, faturacao ,99,desconhecida,Stocks,contabilidade").ToArray())
        Assert.Empty(Manual.ConverteParaListaAplicacoes(""))
        ' The stored numbers "3" and "1" are printed as their descriptions, joined by commas in
        ' list order.
        Assert.Equal("faturacao,contabilidade", New Manual("M", "", "", "", "", Nothing, Nothing, Nothing, {"3", "1"}, Nothing).AplicacoesPrettyPrint())
        Assert.Equal(AppItem.Stocks, GetValueFromDescription(Of AppItem)("stocks"))
        ' Descriptions are matched case-sensitively, and an unknown description returns the zero
        ' value instead of throwing.
        Assert.Equal(CType(0, AppItem), GetValueFromDescription(Of AppItem)("Stocks"))
        ' Asking for a type that is not an enum throws InvalidOperationException.
        Assert.Throws(Of InvalidOperationException)(Function() GetValueFromDescription(Of Integer)("1"))
    End Sub

    <Fact>
    Public Sub ExtraKeywordsSavedAreReadBackByANewViewModel()
        Dim m2 = New PesquisarManuaisAjudaVM(host.Csv).DaListaManuais().Single(Function(m) m.Codigo = "M2")
        Dim editor As New EditarCustomKeywords()
        editor.PopulateForm(m2)
        ' The keyword is typed into the combo box and added with the Adicionar button, the way a
        ' user enters it.
        Part(Of ComboBox)(editor, "cmbPalavaChave").Text = "auditoria"
        Part(Of Button)(editor, "btAdicionar").PerformClick()

        Assert.True(editor.Gravar())
        Dim vm As New PesquisarManuaisAjudaVM(host.Csv)
        ' A fresh view model reads the saved keyword back, so the saved keywords outlast the
        ' editor and the first view model.
        Assert.Equal({"auditoria"}, vm.DaListaManuais().Single(Function(m) m.Codigo = "M2").CustomKeywords.Items)
        Assert.Equal({"M2"}, Codigos(vm.DaListaManuais({"auditoria"})))
    End Sub

    <Fact>
    Public Sub WithoutStorageNothingIsSavedAndManualsStillLoad()
        ' host.Csv is a file, so a path below it cannot be a storage folder.
        Environment.SetEnvironmentVariable("GALMELIO_STORAGE", IO.Path.Combine(host.Csv, "not-a-folder"))
        Dim editor As New EditarCustomKeywords()
        editor.PopulateForm(New Manual())

        Assert.False(editor.CanSave)
        Assert.False(editor.Gravar())
        ' Loading the manuals does not depend on that storage, and all four still appear.
        Assert.Equal(4, New PesquisarManuaisAjudaVM(host.Csv).DaListaManuais().Count)
    End Sub
End Class
