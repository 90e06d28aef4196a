Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Shared
Imports MilaLia.Core

Imports ManuaisAjuda.Manuais
Imports System.IO
Imports System.Collections
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports System.Linq

Imports Gizmox.WebGUI.Common.Resources

Imports ICSharpCode.SharpZipLib.Zip
Imports MilaLia.Core.Extensions

Namespace Forms
Public Class PesquisarManuaisAjuda
    Inherits MilaLia.Core.Web.UserControlBase

    '--------------------------------------------------------------------------------------------------------
    '   CONSTANTES E VARIÁVEIS PARTILHADAS
    '--------------------------------------------------------------------------------------------------------
#Region "CONSTANTES E VARIÁVEIS PARTILHADAS"
    ' Tamanho mínimo do texto introduzido no campo de filtro para início da pesquisa
    Protected Friend Const MIN_FILTER_SIZE As Integer = 2

#End Region

    '--------------------------------------------------------------------------------------------------------
    '   VARIÁVEIS PRIVADAS
    '--------------------------------------------------------------------------------------------------------
#Region "VARIÁVEIS PRIVADAS"
    ' Controlo de actualização do form
    Private needRefresh As Boolean = True

    ' Lista de manuais
    Private lManuais As List(Of Manual)

    ' Contador de manuais seleccionados
    Private numSeleccionados As Integer

    ' Directoria raíz de manuais de ajuda
    Private rootPath As String

    ' ViewModel que fornece as listas de manuais
    Private VM As PesquisarManuaisAjudaVM
#End Region

    '--------------------------------------------------------------------------------------------------------
    '   PROPRIEDADES - PAINEL DE CONTROLO
    '--------------------------------------------------------------------------------------------------------
#Region "PROPRIEDADES - PAINEL DE CONTROLO"
    ''' <summary>
    ''' Propriedade de acesso à variável "needRefresh"
    ''' </summary>
    ''' <value>Valor Booleano</value>
    ''' <remarks>Permite controlar a reposição de valores no form.</remarks>
    <System.ComponentModel.Browsable(False)> _
    Public WriteOnly Property _NeedRefresh() As Boolean
        Set(ByVal value As Boolean)
            ' Setting this to True lets the next PopulateForm call reload the list.
            Me.needRefresh = value
        End Set
    End Property
#End Region

    '--------------------------------------------------------------------------------------------------------
    '   SUBROTINAS INTERNAS E EVENTOS
    '--------------------------------------------------------------------------------------------------------
#Region "SUBROTINAS INTERNAS E EVENTOS"
    ''' <summary>
    ''' Popula o FORM, chamando os métodos da MODEL necessários e configura controlos
    ''' </summary>
    ''' <param name="CaminhoFicheiroCSV">Caminho completo para o ficheiro CSV de manuais</param>
    ''' <param name="DirectoriaManuais">Caminho completo para a directoria base dos manuais</param>
    ''' <param name="AplicacaoOrigem">Enumeração: índice da aplicação de origem</param>
    ''' <param name="RestricoesPublicoAlvo">[OPCIONAL] Coleção de restrições ao público-alvo (no formato: x "item"), onde "x" pode ser Restricao_Remover ou Restricao_Manter</param>
    ''' <param name="TextoFiltroInicial">[OPCIONAL] Texto a utilizar automaticamente como início de pesquisa</param>
    ''' <remarks>Deve ser chamado no início da utilização do control, após o NeedRefresh=True. A membro da Model a chamar (na VM) é DaListaManuais.</remarks>
    Public Overloads Sub PopulateForm(ByVal CaminhoFicheiroCSV As String, _
                                      ByVal DirectoriaManuais As String, _
                                      ByVal AplicacaoOrigem As AppItem, _
                                      Optional ByVal RestricoesPublicoAlvo As IEnumerable(Of String) = Nothing, _
                                      Optional ByVal TextoFiltroInicial As String = "")
        ' Wraps the single application in an array and delegates to the collection overload.
        PopulateForm(CaminhoFicheiroCSV, _
                     DirectoriaManuais, _
                     New AppItem() {AplicacaoOrigem}, _
                     RestricoesPublicoAlvo, _
                     TextoFiltroInicial)
    End Sub

    ''' <summary>
    ''' Popula o FORM, chamando os métodos da MODEL necessários e configura controlos
    ''' </summary>
    ''' <param name="CaminhoFicheiroCSV">Caminho completo para o ficheiro CSV de manuais</param>
    ''' <param name="DirectoriaManuais">Caminho completo para a directoria base dos manuais</param>
    ''' <param name="AplicacoesOrigem">Coleção com índices de aplicações de origem</param>
    ''' <param name="RestricoesPublicoAlvo">[OPCIONAL] Coleção de restrições ao público-alvo (no formato: x "item"), onde "x" pode ser Restricao_Remover ou Restricao_Manter</param>
    ''' <param name="TextoFiltroInicial">[OPCIONAL] Texto a utilizar automaticamente como início de pesquisa</param>
    ''' <remarks>Deve ser chamado no início da utilização do control, após o NeedRefresh=True. A membro da Model a chamar (na VM) é DaListaManuais.</remarks>
    Public Overloads Sub PopulateForm(ByVal CaminhoFicheiroCSV As String, _
                                      ByVal DirectoriaManuais As String, _
                                      ByVal AplicacoesOrigem As IEnumerable(Of AppItem), _
                                      Optional ByVal RestricoesPublicoAlvo As IEnumerable(Of String) = Nothing, _
                                      Optional ByVal TextoFiltroInicial As String = "")

        ' verifica o "auto-refresh" do control
        If Not Me.needRefresh Then
            ' While needRefresh is False, the whole call is ignored, including new paths and
            ' filters. Callers set _NeedRefresh to True to force a reload.
            Exit Sub
        End If

        ' reset visual do form
        If Not String.IsNullOrWhiteSpace(TextoFiltroInicial) Then
            ' The watermark is cleared before setting the text so that Filtro does not skip the
            ' initial text as if it were the watermark.
            Me.txtFiltro.ClearWaterMark()
            Me.txtFiltro.Text = TextoFiltroInicial
        End If

        lbNotificacao.Text = ""

        ' regista a directoria dos manuais
        Me.rootPath = DirectoriaManuais

        ' preenchimento do form - acede à camada de MODEL
        If RestricoesPublicoAlvo Is Nothing OrElse (RestricoesPublicoAlvo.Contains("Supervisores") OrElse RestricoesPublicoAlvo.Contains("Todos")) Then
            ' -- não há restrições ao público-alvo, portanto não se indicam restrições ("Supervisores" é uma restrição dos supervisores - não deve aplicar-se a níveis inferiores)
            Me.VM = New PesquisarManuaisAjudaVM(CaminhoFicheiroCSV, AplicacoesOrigem)
        Else
            ' -- Aplicam-se as restrições de público alvo
            Me.VM = New PesquisarManuaisAjudaVM(CaminhoFicheiroCSV, AplicacoesOrigem, RestricoesPublicoAlvo)
        End If
        ' A filter too short to search keeps this list: all the new VM's manuals.
        Me.lManuais = Me.VM.DaListaManuais()
        ' Runs only after rootPath and VM are assigned, since the search and later downloads
        ' depend on both.
        Filtro()

        ' verifica se só existe uma linha na DG
        '   (normalmente após um novo Open deste form c/ P/C)
        If Me.DGManuais.RowCount = 1 AndAlso Not String.IsNullOrWhiteSpace(TextoFiltroInicial) Then
            ' selecciona automaticamente esta linha (é a linha filtrada) e actualiza o VM
            Me.DGManuais.Rows.Item(0).Cells(Me.dgtEscolhido.Index).Value = True
            ' Setting the cell value in code does not go through CellClick, so the counter is set
            ' here directly.
            Me.numSeleccionados = 1
            Me.ActualizaContadorItemsSeleccionados()
        End If

        ' manuais já CARREGADOS ( NÃO VOLTA A PREENCHER sem ordens explícitas!)
        Me.needRefresh = False

    End Sub

    ''' <summary>
    ''' Esta rotina deverá definir novas templates para controlos da janela, de modo a personalizar os controlos deste UC
    ''' </summary>
    Public Sub SetCustomTemplate(ByVal FormTemplate As String, _
                                 ByVal LabelTemplate As String, _
                                 ByVal DGTemplate As String, _
                                 ByVal CheckBoxTemplate As String, _
                                 ByVal ButtonPesquisarTemplate As String, _
                                 ByVal ButtonLimparTemplate As String, _
                                 ByVal ButtonDescarregarTemplate As String)
        Me.CustomTemplate = FormTemplate
        Me.lbNotificacao.CustomTemplate = LabelTemplate
        Me.DGManuais.CustomTemplate = DGTemplate
        Me.chbTodos.CustomTemplate = CheckBoxTemplate
        Me.btFiltrar.CustomTemplate = ButtonPesquisarTemplate
        Me.btLimpaFiltros.CustomTemplate = ButtonLimparTemplate
        Me.btImprimir.CustomTemplate = ButtonDescarregarTemplate
    End Sub


    ''' <summary>
    ''' Builds the search terms from txtFiltro (quoted phrases first, then single words) and reloads
    ''' the grid. Needs VM to be set, so PopulateForm must run first.
    ''' </summary>
    Private Sub Filtro()

        Me.Cursor = Cursors.WaitCursor

        ' Pesquisa por expressões com aspas (strings com separadores)
        Dim filtroCampos As New List(Of String)
        Dim ix1, ix2, nAspas As Integer
        Dim strExpr As String
        ' The watermark message must never be taken as search text. Trimmed text of 1 character
        ' matches neither branch: lManuais keeps its previous list (after PopulateForm, all the
        ' manuals), and the grid is reloaded from it with all ticks cleared.
        If Not txtFiltro.IsShowingWaterMark AndAlso txtFiltro.Text.Trim().Length >= MIN_FILTER_SIZE Then
            Dim filtroPrincipal As String = txtFiltro.Text
            ' Cálculo do número de caracteres de aspas
            nAspas = filtroPrincipal.Count(Function(x) x = """"c)
            ' Declared as Double because Math.Floor returns Double and is used as the loop bound.
            Dim i As Double
            ' Each pass removes the first remaining quoted phrase. For example, `"folha de ponto"
            ' ferias` has 2 quotes, so there is one pass: ix1=0, ix2=15, and the phrase "folha de
            ' ponto" is added without its quotes. With an odd number of quotes, Floor leaves the
            ' last one in the text, so it stays attached to a word.
            For i = 1 To Math.Floor(nAspas / 2)
                ix1 = filtroPrincipal.IndexOf(""""c, 0)
                ix2 = filtroPrincipal.IndexOf(""""c, ix1 + 1)
                strExpr = filtroPrincipal.Substring(ix1, ix2 - ix1 + 1)
                ' Only this copy is removed, so each pass finds the next quoted phrase.
                filtroPrincipal = filtroPrincipal.Remove(ix1, strExpr.Length)
                filtroCampos.Add(strExpr.Replace("""", ""))
            Next

            ' Adição das outras palavras (separadas)
            Dim chars() As String = {" "}
            ' Only spaces separate words, so any other punctuation stays part of the search term.
            filtroCampos.AddRange(filtroPrincipal.Split(chars, StringSplitOptions.RemoveEmptyEntries).ToList())

            ' Filtragem da lista de parametros
            lManuais = VM.DaListaManuais(filtroCampos)
        ElseIf txtFiltro.IsShowingWaterMark OrElse txtFiltro.Text.Trim().Length = 0 Then '<-- apagou TODOS os chars da pesquisa
            ' Caso o filtro seja apenas limpo, 
            '  -- deve apresentar TODOS os manuais iniciais 
            '  -- assinala visualmente a área de filtragem, sem pesquisa = vazio
            lManuais = VM.DaListaManuais(New List(Of String))
            ' Restores the watermark so an emptied filter looks like the initial state.
            txtFiltro.ShowMessage()

        End If

        ' Always reloads the grid, which also resets the ticks and the counter.
        CarregaDadosNaDG()
        Me.Cursor = Cursors.Default
    End Sub

    '----------------------------------------------------------
    '   VISUALIZAÇÃO / INPUT NA DG
    '----------------------------------------------------------

    Private Sub CarregaDadosNaDG()
        ' Rows are cleared before chbTodos is unticked. Its CheckedChanged handler then finds no
        ' rows to change and sets the counter to 0.
        Me.DGManuais.Rows.Clear()

        ' reset variáveis controlo
        Me.chbTodos.Checked = False
        Me.numSeleccionados = 0
        ActualizaContadorItemsSeleccionados()

        ' carrega valores
        For Each m As Manual In lManuais
            ' adiciona a linha à DG e associa-lhe uma referência ao manual
            Dim ix As Integer = Me.DGManuais.Rows.Add(m.Codigo, _
                                                      False, _
                                                      m.Area, _
                                                      m.PublicoAlvo, _
                                                      String.Join(",", m.Keywords.ToString(), m.CustomKeywords.ToString()).Trim(","c), _
                                                      m.Nome, _
                                                      If(m.DataPublicacao.HasValue, m.DataPublicacao, Nothing))
            ' The Manual in Tag stays with the row after the sort below. Downloads read the file
            ' name from it, not from the cells.
            Me.DGManuais.Rows(ix).Tag = m
        Next

        ' ordena ao preencher
        Me.DGManuais.Sort(Me.dgtAreaTopico, System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    '----------------------------------------------------------
    '   IMPRESSÃO
    '   2 Métodos de Impressão:
    '   1) Sem ficheiros por parametro (automaticamente detecta os ficheiros seleccionados na DG)
    '   2) Com ficheiros por parametro
    '----------------------------------------------------------
    Private Sub Imprimir()
        Dim FicheirosSeleccionados As IEnumerable(Of String)
        ' Distinct means two ticked rows pointing at the same file count as one. That can lead to
        ' a single-file download instead of a zip.
        FicheirosSeleccionados = (From r As DataGridViewRow In DGManuais.Rows _
                                Where CBool(r.Cells(Me.dgtEscolhido.Index).Value.ToString()) _
                                Select CType(r.Tag, Manual).NomeFicheiro).Distinct()
        Imprimir(FicheirosSeleccionados)
    End Sub


    ''' <summary>
    ''' Gera e envia ficheiro(s) consoante o número de ficheiros recebidos
    ''' </summary>
    ''' <param name="Ficheiros">Lista de ficheiros</param> 
    ''' <remarks>Esta função gera e envia um ficheiro para impressão: ou o ficheiro recebido por parametro ou um ficheiro zip contendo 
    ''' varios ficheiros recebidos por parametro</remarks>
    ''' Fonte: Enviar Ficheiro MilaLia.Core.Web.UserControlBase
    Private Sub Imprimir(ByVal Ficheiros As IEnumerable(Of String))

        'Não existem ficheiros atribuidos
        If Not Ficheiros.Any Then
            Exit Sub
        End If

        'Exite apenas um ficheiro e envia-o para impressão 
        If Ficheiros.Count = 1 Then
            'Envia o ficheiro para Impressão
            Dim NomeFicheiroimprimir As String = Ficheiros.FirstOrDefault()
            ' rootPath comes from PopulateForm; NomeFicheiro is combined with it as a relative
            ' path.
            Dim FicheiroPath As String = IO.Path.Combine(Me.rootPath, Ficheiros.FirstOrDefault())

            'Verifica se o ficheiro a ser enviado para impressão existe
            If IO.File.Exists(FicheiroPath) Then
                ' When the file is missing, nothing is sent and no message is shown.
                SendFile(FicheiroPath, NomeFicheiroimprimir, DownloadContentType.None)
            End If

            'Existe mais que um ficheiro
        Else
            'Cria um Ficheiro Zipado com os Manuais seleccionados
            '   e envia o ficherio para Impressão
            Dim ZipFile() As Byte = CriaFicheiroZip(Ficheiros)

            'Verifica se o ficheiro zipado está definido
            If ZipFile IsNot Nothing Then
                ' CriaFicheiroZip returns Nothing only for an empty list. Missing files are
                ' skipped, so the zip sent may have fewer entries than were ticked, or none.
                SendFile(ZipFile, "Manuais.zip", DownloadContentType.None)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Evento de accção de filtragem (pesquisa) de manuais
    ''' </summary>
    Private Sub btFiltrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFiltrar.Click
        ' chama a rotina de filtragem de manuais
        Filtro()
    End Sub

    ''' <summary>
    ''' Método associado ao evento carregamento de tecla enter no textbox de filtro
    ''' </summary>
    Private Sub txtFiltro_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtFiltro.EnterKeyDown
        ' chama a rotina de filtragem de manuais
        Filtro()
    End Sub

    ''' <summary>
    ''' Evento de accção de reset de filtros de pesquisa
    ''' </summary>
    Private Sub btLimpaFiltros_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLimpaFiltros.Click
        ' faz reset ao valor apresentado nas caixas de texto
        Me.txtFiltro.Text = ""

        ' chama a rotina de filtragem de manuais
        Filtro()
    End Sub

    ''' <summary>
    ''' Efectua a selecção de ficheiro a descarregar, quando é premida
    '''   uma célula da linha
    ''' </summary>
    Private Sub DGManuais_CellClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGManuais.CellClick

        ' ignora cliques fora das linhas de dados
        If (e.RowIndex < 0) Then
            ' Header clicks report a negative RowIndex.
            Exit Sub
        End If

        ' verifica se o índice da linha é consistente
        If e.RowIndex > Me.DGManuais.Rows.Count Then
            Exit Sub
        End If

        Dim row As DataGridViewRow = Me.DGManuais.Rows(e.RowIndex)
        Dim isSeleccionado As Boolean

        '-----------------------------------------------
        '   VERIFICAÇÃO DA ESCOLHA DE MANUAL
        '-----------------------------------------------
        If Boolean.TryParse(CStr(row.Cells(dgtEscolhido.Index).Value), isSeleccionado) Then
            ' In the tick column, the value read is taken as the new state. A click on any other
            ' column toggles the tick here.
            If e.ColumnIndex <> dgtEscolhido.Index Then
                ' inverte o valor
                isSeleccionado = Not isSeleccionado
                row.Cells(dgtEscolhido.Index).Value = isSeleccionado
            End If

            ' The counter follows the state after the click: +1 when ticked, -1 when unticked.
            Me.numSeleccionados += If(isSeleccionado, 1, -1)
            ' não permite negativos
            If Me.numSeleccionados < 0 Then
                ' Keeps the counter from going negative if clicks and the counter get out of step.
                Me.numSeleccionados = 0
            End If
            Me.ActualizaContadorItemsSeleccionados()
        End If

    End Sub

    ''' <summary>
    ''' Descarrega o manual da linha
    '''   (ocorre quando faz duplo clique em qualquer célula da DGrid)
    ''' </summary>
    Private Sub DGManuais_CellDoubleClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGManuais.CellDoubleClick

        ' ignora cliques fora das linhas de dados
        If (e.RowIndex < 0) Then
            Exit Sub
        End If

        ' verifica se o índice da linha é consistente
        If e.RowIndex > Me.DGManuais.Rows.Count Then
            Exit Sub
        End If

        Dim row As DataGridViewRow = Me.DGManuais.Rows(e.RowIndex)
        Dim m As Manual = CType(row.Tag, Manual)

        ' faz download de um ficheiro, quando faz DoubleClick em qualquer célula
        If Not m Is Nothing Then
            ' Downloads only this row's file, whatever rows are ticked.
            Me.Imprimir({m.NomeFicheiro})
        End If

    End Sub

    ''' <summary>
    ''' Botão para seleccionar todos os manuais seleccionáveis do resultado da pesquisa actual
    ''' </summary>
    Private Sub chbTodos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbTodos.CheckedChanged
        ' percorre toda a DG e muda a var do checkbox dos recursos
        For Each row As DataGridViewRow In Me.DGManuais.Rows
            ' Setting the values in code does not raise CellClick, so the counter is recomputed
            ' below.
            row.Cells(dgtEscolhido.Index).Value = chbTodos.Checked
        Next

        ' contador
        If chbTodos.Checked = True Then
            ' Every row is ticked, so the count equals the row count, even if several rows share a
            ' file.
            Me.numSeleccionados = Me.DGManuais.Rows.Count
        Else
            Me.numSeleccionados = 0
        End If
        ActualizaContadorItemsSeleccionados()
    End Sub

    Private Sub btImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        ' Botão imprimir manuais seleccionados (no DG)
        Imprimir()
    End Sub

    ''' <summary>
    ''' Actualiza a mensagem apresentada no controlo de aviso do número de manuais seleccionados
    ''' </summary>
    Private Sub ActualizaContadorItemsSeleccionados()
        Try
            ' Tag keeps the "{0}" pattern while Text is overwritten, so the count can be applied
            ' again on every update.
            Me.lbNotificacao.Text = CStr(Me.lbNotificacao.Tag).FormatWith(Me.numSeleccionados)
        Catch ex As Exception
            ' Any formatting failure leaves the label empty instead of showing a wrong count.
            lbNotificacao.Text = ""
        End Try

    End Sub


    ''' <summary>
    ''' Cria ficheiro de Zip com os ficheiros escolhidos pelo utilizador
    ''' </summary>
    ''' <param name="Manuais">Lista de manuais</param>
    ''' <returns>Retorna um ficheiro zip de Bytes</returns>
    Private Function CriaFicheiroZip(ByVal Manuais As IEnumerable(Of String)) As Byte()

        'Não existem ficheiros a carregar
        If Manuais Is Nothing OrElse Manuais.Count = 0 Then
            ' Nothing means "no list". Callers test for Nothing before sending.
            Return Nothing
        End If

        Using vFicheiroZip As New MemoryStream()
            Using zipStream As New ZipOutputStream(vFicheiroZip)

                Dim FicheiroStream As FileStream
                Dim FicheiroPath As String

                ' Entries are named by the relative file name, so subfolders in NomeFicheiro
                ' become folders inside the zip.
                For Each File As String In Manuais.Distinct()
                    FicheiroPath = IO.Path.Combine(Me.rootPath, File)

                    'Verifica se o ficheiro existe
                    If Not (VerificaSeFicheiroExiste(FicheiroPath)) Then
                        'O ficheiro não existe e passa ao proximo ficheiro para ser carrgado
                        Continue For
                    End If

                    'Cria um stream para o ficheiro a ser carregado
                    FicheiroStream = New FileStream(FicheiroPath, FileMode.Open, FileAccess.Read, FileShare.Read)

                    'Cria uma entrada para o ficheiro no Zip
                    Dim Entrada As New ZipEntry(File)

                    'Cria Um array de Bytes com o conteudo do ficheiro
                    Dim ArrayBytesFicheiro() As Byte = ToByteArray(FicheiroStream)
                    ' The file is fully read into memory first, so it can be closed before writing
                    ' the entry.
                    FicheiroStream.Close()

                    'Adiciona o ficheiro a ficheiro zipado
                    zipStream.PutNextEntry(Entrada)
                    zipStream.Write(ArrayBytesFicheiro, 0, ArrayBytesFicheiro.Length)
                    zipStream.CloseEntry()
                Next

                ' Finish writes the zip central directory; without it the archive cannot be
                ' opened.
                zipStream.Finish()

                ' Closing the ZipOutputStream also closes vFicheiroZip, since SharpZipLib owns the
                ' underlying stream by default.
                zipStream.Close()
                vFicheiroZip.Close()

                ' MemoryStream.ToArray still works after the stream is closed, so the bytes can be
                ' taken here.
                Dim vRetornoZip() As Byte = vFicheiroZip.ToArray()

                'Retorna o Ficheiro zip
                Return vRetornoZip
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Converte um stream de Ficheiro para um array de Bytes
    ''' </summary>
    ''' <param name="stream">Ficheiro a converter</param>
    ''' <returns>Array de bytes do ficheiro</returns>
    Private Function ToByteArray(ByRef stream As FileStream) As Byte()
        'Cria um MemoryStream onde será escrito o ficheiro
        Using memoryStream As New MemoryStream()
            ' Reads in chunks of 8192 bytes.
            Dim bufferSize As Integer = 1024 * 8
            ' In VB, the bound is the last index, so this buffer has 8193 bytes. Only the first
            ' 8192 are ever filled.
            Dim buffer(bufferSize) As Byte
            Dim bytesHandled As Integer = 0

            'Escreve o input para o MemoryStream
            stream.Position = 0

            ' Loops until as many bytes as the file length have been copied; each Read may return
            ' fewer than bufferSize.
            While bytesHandled < stream.Length
                Dim res As Integer = stream.Read(buffer, 0, bufferSize)
                memoryStream.Write(buffer, 0, res)
                bytesHandled += res
            End While

            Return memoryStream.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Verifica se o Ficheiro existe
    ''' </summary>
    ''' <param name="Ficheiro">caminho e nome do ficheiro a verificar</param>
    ''' <returns>Retorna true quando o ficheiro existe</returns>
    Private Function VerificaSeFicheiroExiste(ByVal Ficheiro As String) As Boolean
        'String do Ficheiro não pode estar vazia
        If String.IsNullOrWhiteSpace(Ficheiro) Then
            ' A blank path counts as missing, so File.Exists is never called with it.
            Return False
        End If

        Return IO.File.Exists(Ficheiro)
    End Function


#End Region

End Class
End Namespace
