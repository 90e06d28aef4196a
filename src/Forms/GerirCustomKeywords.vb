' Lists help manuals in a grid and lets the user filter them and edit each manual's custom
' keywords. Keywords can be edited directly in a grid cell, or through an external editor that
' this control asks for by raising EditarManual with suggestions. PopulateForm must run first: it
' builds the view model that Filtro queries, and Filtro then reloads the grid through
' CarregaDadosNaDG. Cell edits are checked against the manual's standard keywords and held in
' dToUpdate, keyed by manual code, until Gravar saves them together and raises GravouKeywords. The
' _refreshing flag keeps the grid's own writes from being treated as user edits.
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Extensions.Strings
Imports ManuaisAjuda.Manuais
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Resources
Imports System.ComponentModel
Namespace Forms
Partial Public Class GerirCustomKeywords
    Inherits MilaLia.Core.Web.UserControlBase

#Region " Private Vars "

    ''' <summary>
    ''' While True, the next PopulateForm call rebuilds the view model; PopulateForm then clears it,
    ''' so later calls do nothing until it is set again.
    ''' </summary>
    Private needRefresh As Boolean = True

    Private VM As PesquisarManuaisAjudaVM
    ''' <summary>
    ''' Manuals currently shown; replaced on each filter and read by CarregaDadosNaDG.
    ''' </summary>
    Private lManuais As List(Of Manual)
    ''' <summary>
    ''' Pending custom keywords per manual code. CellValueChanged writes them, reloads show them in
    ''' place of the saved value, and only a successful Gravar clears them, so edits survive
    ''' filtering.
    ''' </summary>
    Private dToUpdate As New Dictionary(Of String, IEnumerable(Of String))

    ''' <summary>
    ''' Value placed in the edit column of rows added after SetCustomTemplate; rows already loaded
    ''' keep what they had.
    ''' </summary>
    Private _iconEditar As ResourceHandle

#End Region

    Public Event GravouKeywords()
    ''' <summary>
    ''' Sugestoes are custom keywords found in other grid rows that this manual does not have yet.
    ''' </summary>
    Public Event EditarManual(ByVal manual As Manual, ByVal sugestoes As IEnumerable(Of String))

    Private _canSave As Boolean
    Public ReadOnly Property CanSave() As Boolean
        Get
            Return _canSave
        End Get
    End Property

#Region " Actions "

    ''' <summary>
    ''' Hidden from the designer's property grid. Apart from the field's initial value, this setter
    ''' is the only way to let PopulateForm rebuild after its first run.
    ''' </summary>
    <Browsable(False)>
    Public WriteOnly Property _NeedRefresh() As Boolean
        Set(ByVal value As Boolean)
            needRefresh = value
        End Set
    End Property

    Private Sub GerirCustomKeywords_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Permission decides whether the edit column is shown and usable; PopulateForm reads the
        ' same permission again.
        _canSave = Manuais.CustomKeyword.CanSave()
        Me.dgtEditar.Visible = _canSave
        Me.dgtEditar.ReadOnly = Not _canSave

        ' The label's Tag holds a format string whose {0} receives the custom keywords column
        ' header.
        Me.lblAjuda.Text = String.Format(Me.lblAjuda.Tag.ToString(), Me.dgtCustomKeywords.HeaderText)
    End Sub

#End Region

#Region " Custom Methods "

    Public Sub PopulateForm(ByVal CaminhoFicheiroCSV As String)


        If Not needRefresh Then Exit Sub
        _canSave = Manuais.CustomKeyword.CanSave()
        ' A new view model is built from the CSV path on each refresh; Filtro then applies
        ' whatever is already typed in the filter box.
        VM = New PesquisarManuaisAjudaVM(CaminhoFicheiroCSV)
        ' A filter too short to search keeps this list: all the new VM's manuals.
        lManuais = VM.DaListaManuais()
        Filtro()

        needRefresh = False
    End Sub


    Public Sub SetCustomTemplate(ByVal FormTemplate As String, ByVal DGTemplate As String, _
                                            ByVal LabelTemplate As String, ByVal ErrorLabelTemplate As String, _
                                            ByVal ButtonPesquisarTemplate As String, ByVal ButtonLimparTemplate As String, _
                                            ByVal ButtonEditImage As ResourceHandle)
        Me.CustomTemplate = FormTemplate
        Me.DGManuais.CustomTemplate = DGTemplate
        Me.lblAjuda.CustomTemplate = LabelTemplate
        Me.lblErr.CustomTemplate = ErrorLabelTemplate
        Me.btFiltrar.CustomTemplate = ButtonPesquisarTemplate
        Me.btLimpaFiltros.CustomTemplate = ButtonLimparTemplate
        _iconEditar = ButtonEditImage
    End Sub

    Private Sub Filtro()
        Me.Cursor = Cursors.WaitCursor

        Dim strExpr As String
        Dim FirstIndex, LastIndex As Integer

        Dim listaKeywords As New List(Of String)
        ' The watermark text must not count as a filter. A filter of one non-blank character
        ' matches neither branch, so the current list (after PopulateForm, all the manuals) is
        ' reloaded unchanged.
        If Not Me.txtFiltro.IsShowingWaterMark AndAlso Me.txtFiltro.Text.Trim.Length >= PesquisarManuaisAjuda.MIN_FILTER_SIZE Then
            Dim TextoFiltro As String = Me.txtFiltro.Text
            ' Each pair of double quotes marks one phrase. The filter ajuda "nova conta" pdf has 2
            ' quotes, so one pass takes nova conta and leaves ajuda  pdf, which splits into ajuda
            ' and pdf. With an odd count, the last quote is never paired and stays inside the word
            ' it touches.
            Dim nAspas As Integer = TextoFiltro.Count(Function(x) x = """"c)
            For i = 1 To Math.Floor(nAspas / 2)
                FirstIndex = TextoFiltro.IndexOf(""""c, 0)
                LastIndex = TextoFiltro.IndexOf(""""c, FirstIndex + 1)
                strExpr = TextoFiltro.Substring(FirstIndex, LastIndex - FirstIndex + 1)
                ' Only this copy is removed, so each pass finds the next quoted phrase.
                TextoFiltro = TextoFiltro.Remove(FirstIndex, strExpr.Length)
                listaKeywords.Add(strExpr.Replace("""", ""))
            Next
            ' The remaining words are split on spaces, and the empty entries left by doubled
            ' spaces are dropped.
            listaKeywords.AddRange(TextoFiltro.Split({" "}, StringSplitOptions.RemoveEmptyEntries).ToList)

            lManuais = VM.DaListaManuais(listaKeywords)
        ElseIf Me.txtFiltro.IsShowingWaterMark OrElse Me.txtFiltro.Text.Trim.Length = 0 Then
            ' An empty filter, or the hint, passes an empty keyword list and brings the watermark back.
            lManuais = VM.DaListaManuais(New List(Of String))
            Me.txtFiltro.ShowMessage()
        End If

        CarregaDadosNaDG()
        Me.Cursor = Cursors.Default
    End Sub

    Private _refreshing As Boolean
    Private Sub CarregaDadosNaDG()
        ' Suppresses CellValueChanged while rows are rebuilt, so loading is not recorded as an
        ' edit.
        _refreshing = True
        Me.DGManuais.Rows.Clear()

        For Each item In lManuais
            With Me.DGManuais
                ' The custom keywords column shows the pending edit from dToUpdate when there is
                ' one, otherwise the manual's saved value. The row's Tag keeps the Manual for the
                ' edit handlers.
                Dim rowIndex = .Rows.Add(item.Codigo, item.AplicacoesPrettyPrint, item.Area, item.PublicoAlvo, item.Nome, item.Keywords.ToString, If(dToUpdate.ContainsKey(item.Codigo), dToUpdate(item.Codigo).ToCsv(), item.CustomKeywords.ToString), _iconEditar)
                .Rows(rowIndex).Tag = item
            End With
        Next
        ' Rows end sorted by the area column, so grid order need not match lManuais.
        Me.DGManuais.Sort(Me.dgtAreaTopico, System.ComponentModel.ListSortDirection.Ascending)
        _refreshing = False
    End Sub

    ''' <summary>
    ''' Copies a manual's custom keywords into the first row whose code matches and replaces that
    ''' row's Tag. If the grid is empty or no row matches, nothing changes.
    ''' </summary>
    Public Sub ActualizaManual(ByVal manual As Manual)
        If manual Is Nothing Then Exit Sub
        If Me.DGManuais.Rows.Count = 0 Then Exit Sub

        With Me.DGManuais
            Dim indice As Integer = 0

            For indice = 0 To Me.DGManuais.Rows.Count - 1
                Select Case Me.DGManuais.Rows(indice).Cells(Me.dgtCodigoManual.Index).Value.ToString
                    Case manual.Codigo
                        .Rows(indice).Cells(Me.dgtCustomKeywords.Index).Value = manual.CustomKeywords.ToString
                        .Rows(indice).Tag = manual

                        .UpdateCellValue(Me.dgtCustomKeywords.Index, indice)
                        Exit For
                End Select

            Next
        End With
    End Sub

    Public Function Gravar() As Boolean
        ' Without save permission nothing is saved and False is returned.
        If Not _canSave Then Return False

        ' Having no pending edits still counts as a successful save and raises the event.
        If Me.dToUpdate.Count = 0 Then
            RaiseEvent GravouKeywords()
            Return True
        End If

        Dim lCp2Save As New List(Of CustomKeyword)
        ' Builds one CustomKeyword per edited manual, with repeated keywords collapsed by
        ' Distinct.
        For Each codigo In Me.dToUpdate.Keys
            lCp2Save.Add(New CustomKeyword With {
             .CodigoManual = codigo,
             .CustomKeywords = Me.dToUpdate(codigo).ToList.Distinct()
             })
        Next

        ' On failure dToUpdate is kept, so a later Gravar retries the same edits.
        If CustomKeyword.SaveAllKeywords(lCp2Save) Then
            Me.dToUpdate.Clear()
            RaiseEvent GravouKeywords()
            Return True
        End If

        Return False
    End Function

    Private Sub DGManuais_CellClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGManuais.CellClick
        ' A click on a negative row index does nothing; only clicks in the edit column open the
        ' editor.
        If e.RowIndex < 0 Then
        ElseIf e.RowIndex > Me.DGManuais.Rows.Count Then
            Exit Sub
        Else
            If e.ColumnIndex <> Me.dgtEditar.Index Then Exit Sub
            Me.EditaKeywords(Me.DGManuais.Rows(e.RowIndex))
        End If
    End Sub

    Private Sub DGManuais_CellDoubleClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGManuais.CellDoubleClick
        If e.RowIndex < 0 Then
        ElseIf e.RowIndex > Me.DGManuais.Rows.Count Then
            Exit Sub
        Else
            ' The double click's second click opens a cell edit. It is dropped, so the editor's
            ' save is not overwritten when that edit would end.
            Me.DGManuais.CancelEdit()
            Me.EditaKeywords(Me.DGManuais.Rows(e.RowIndex))
        End If
    End Sub

    Private Sub DGManuais_CellValueChanged(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGManuais.CellValueChanged
        If _refreshing Then Return
        If e.RowIndex < 0 Then Return

        If e.RowIndex > Me.DGManuais.Rows.Count Then Return
        If e.ColumnIndex <> Me.dgtCustomKeywords.Index Then Return
        If Me.DGManuais.Rows(e.RowIndex).Tag Is Nothing Then Return
        ' The Tag must be exactly a Manual, so a derived type is ignored as well.
        If Not Me.DGManuais.Rows(e.RowIndex).Tag.GetType.Equals(GetType(Manual)) Then Return

        Dim manualLinha As Manual = Me.DGManuais.Rows(e.RowIndex).Tag
        Dim repeatedKeywords As IEnumerable(Of String)
        Dim newCustomKeywords As String
        If Not Me.DGManuais.Rows(e.RowIndex).Cells(Me.dgtCustomKeywords.Index).Value Is Nothing Then
            newCustomKeywords = Me.DGManuais.Rows(e.RowIndex).Cells(Me.dgtCustomKeywords.Index).Value.ToString
            ' The cell text is split on commas, and Distinct removes duplicates that match in
            ' exact case before the Keywords are built.
            manualLinha.CustomKeywords = New Keywords(newCustomKeywords.Split(","c).Distinct)
            ' Custom keywords that are also among the manual's standard keywords, compared
            ' ignoring case, are reported and removed. For example, a custom Ajuda against a
            ' standard ajuda is listed in lblErr and dropped.
            repeatedKeywords = manualLinha.CustomKeywords.Items.Intersect(manualLinha.Keywords.Items, StringComparer.OrdinalIgnoreCase)
            If repeatedKeywords IsNot Nothing AndAlso repeatedKeywords.Count > 0 Then
                lblErr.Text = String.Format("Estas palavras-chave já existiam: {0}", repeatedKeywords.ToCsv)
                lblErr.Visible = True
                manualLinha.CustomKeywords.RemoveKeywords(repeatedKeywords)
            Else
                lblErr.Text = ""
                lblErr.Visible = False
            End If
        Else
            ' A cleared cell gives the manual an empty keyword set, which is still recorded as a
            ' pending edit.
            newCustomKeywords = ""
            manualLinha.CustomKeywords = New Keywords
            lblErr.Text = ""
            lblErr.Visible = False
        End If

        ' The cell is rewritten from the cleaned keywords, and the flag keeps that write from
        ' re-entering this handler.
        _refreshing = True
        ' A later edit of the same manual overwrites its entry, so only the latest set is saved.
        Me.dToUpdate(manualLinha.Codigo) = manualLinha.CustomKeywords.Items

        Me.DGManuais.Rows(e.RowIndex).Tag = manualLinha
        Me.DGManuais.Rows(e.RowIndex).Cells(Me.dgtCustomKeywords.Index).Value = manualLinha.CustomKeywords.ToString
        _refreshing = False
    End Sub


#End Region

#Region " Filtro "

    Private Sub btFiltrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFiltrar.Click
        Filtro()
    End Sub

    Private Sub txtFiltro_EnterKeyDown(ByVal objSender As System.Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtFiltro.EnterKeyDown
        Filtro()
    End Sub

    Private Sub btLimpaFiltros_Click(sender As Object, e As System.EventArgs) Handles btLimpaFiltros.Click
        Me.txtFiltro.Text = ""
        Filtro()
    End Sub

    Private Sub DGManuais_CellBeginEdit(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellCancelEventArgs) Handles DGManuais.CellBeginEdit

    End Sub

#End Region

#Region " Editar Manual "

    Private Sub EditaKeywords(ByVal row As DataGridViewRow)
        If row Is Nothing Then Exit Sub
        If row.Tag Is Nothing Then Exit Sub
        If Not row.Tag.GetType.Equals(GetType(Manual)) Then Exit Sub

        Dim manualSel As Manual = row.Tag
        If manualSel Is Nothing Then Exit Sub

        ' Suggestions are the custom keywords from all rows now in the grid, which may be a
        ' filtered view, minus the ones this manual already has; Except compares them in exact
        ' case.
        Dim sugestoes As IEnumerable(Of String) = DaListaKeywords.Except(manualSel.CustomKeywords.Items)
        RaiseEvent EditarManual(manualSel, sugestoes)
    End Sub

    Private Function DaListaKeywords() As IEnumerable(Of String)
        Dim customKeywords As Keywords
        customKeywords = New Keywords
        Dim i As Integer
        For i = 0 To Me.DGManuais.Rows.Count - 1
            ' Each row's custom keywords cell is split on commas and merged into one Keywords set.
            ' The source is the cell text, pending edits included, not the Tag.
            customKeywords.AddKeywords(Me.DGManuais.Rows(i).Cells(Me.dgtCustomKeywords.Index).Value.ToString.Split(","c))
        Next
        Return customKeywords.Items
    End Function

#End Region

#Region " Dispose Handlers "

    Private Sub GerirCustomKeywords_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        DisposeHandlers()
    End Sub

    Private Sub DisposeHandlers()
        ' EditarManualEvent and GravouKeywordsEvent are the backing delegates VB generates for the
        ' events. On dispose, each subscriber is removed so the control holds no references to
        ' them.
        If Me.EditarManualEvent IsNot Nothing Then
            For Each item As [Delegate] In Me.EditarManualEvent.GetInvocationList
                RemoveHandler Me.EditarManual, CType(item, EditarManualEventHandler)
            Next
        End If

        If Me.GravouKeywordsEvent IsNot Nothing Then
            For Each item As [Delegate] In Me.GravouKeywordsEvent.GetInvocationList
                RemoveHandler Me.GravouKeywords, CType(item, GravouKeywordsEventHandler)
            Next
        End If

    End Sub

#End Region

End Class
End Namespace
