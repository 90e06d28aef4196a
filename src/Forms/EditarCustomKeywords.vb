' Edits the extra keywords of one Manual. PopulateForm loads the manual's details, fixed keywords,
' custom keywords and optional suggestions. The add button moves typed text into the custom list
' after a case-insensitive check against both lists. The delete button moves selected custom
' keywords back into the suggestions, and each change raises AlterouKeywords. Gravar saves the
' whole custom list, updates the manual and raises GravouKeywords, and disposal detaches every
' event subscriber.
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports ManuaisAjuda.Manuais

Namespace Forms
Public Class EditarCustomKeywords
    Inherits UserControlBase

    Public Delegate Sub AlterouKeywordsEventHandler()
    Public Event AlterouKeywords As AlterouKeywordsEventHandler

    Public Delegate Sub GravouKeywordsEventHandler(manual As Manual)
    Public Event GravouKeywords As GravouKeywordsEventHandler

    Private _manual As Manual
    ''' <summary>
    ''' Stays False until PopulateForm receives a manual and copies CustomKeyword.CanSave. Gravar
    ''' refuses to save while it is False.
    ''' </summary>
    Private _canSave As Boolean

    Public ReadOnly Property CanSave As Boolean
        Get
            Return _canSave
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overloads Sub PopulateForm(manual As Manual, Optional sugestoes As IEnumerable(Of String) = Nothing)

        ' A null manual disables saving but keeps any manual set by an earlier call.
        If manual Is Nothing Then
            _canSave = False
            Return
        End If

        Me.Text = String.Format("Editar palavras chave extra de: {0}", manual.Nome)
        _manual = manual
        _canSave = CustomKeyword.CanSave
        Me.txtManual.Text = _manual.Nome
        Me.ToolTip1.SetToolTip(Me.txtManual, _manual.Nome)
        Me.txtArea.Text = _manual.Area
        Me.txtPublico.Text = _manual.PublicoAlvo.ToString
        ' The lists are appended to without being cleared, so each call adds to what is already
        ' shown.
        Me.lbKeywords.Items.AddRange(_manual.Keywords.Items)
        Me.lbCustomKeywords.Items.AddRange(_manual.CustomKeywords.Items)

        If sugestoes IsNot Nothing AndAlso sugestoes.Count > 0 Then
            Me.cmbPalavaChave.Items.AddRange(sugestoes.ToArray)
        End If

    End Sub

    ''' <summary>
    ''' Each control kind gets one template. All four ordinary labels share LabelTemplate, while
    ''' lblErr gets its own.
    ''' </summary>
    Public Sub SetCustomTemplate(FormTemplate As String, LabelTemplate As String, ErrorLabelTemplate As String, TextBoxTemplate As String, ComboBoxTemplate As String, ListBoxTemplate As String, ButtonAdicionarTemplate As String, ButtonApagarTemplate As String)

        With Me

            .CustomTemplate = FormTemplate

            .lblManual.CustomTemplate = LabelTemplate
            .lblArea.CustomTemplate = LabelTemplate
            .lblPublico.CustomTemplate = LabelTemplate
            .lblKeywords.CustomTemplate = LabelTemplate
            .lblCustomKeywords.CustomTemplate = LabelTemplate
            .lblErr.CustomTemplate = ErrorLabelTemplate

            .txtManual.CustomTemplate = TextBoxTemplate
            .txtArea.CustomTemplate = TextBoxTemplate
            .txtPublico.CustomTemplate = TextBoxTemplate

            .cmbPalavaChave.CustomTemplate = ComboBoxTemplate

            .lbKeywords.CustomTemplate = ListBoxTemplate
            .lbCustomKeywords.CustomTemplate = ListBoxTemplate

            .btAdicionar.CustomTemplate = ButtonAdicionarTemplate
            .btApagar.CustomTemplate = ButtonApagarTemplate
        End With

    End Sub

    Private Sub AdicionaKeyword(keyword As String)

        ' The error label is reset on every attempt, and blank input is then ignored with no
        ' message and no event.
        lblErr.Text = ""
        lblErr.Visible = False
        If String.IsNullOrWhiteSpace(keyword) Then
            Return
        End If

        ' If lbKeywords holds "Manual", adding "manual" is rejected, because JaExiteNaLista
        ' ignores case.
        If Not JaExiteNaLista(lbCustomKeywords, keyword) AndAlso Not JaExiteNaLista(lbKeywords, keyword) Then
            Me.lbCustomKeywords.Items.Add(keyword)
            cmbPalavaChave.SelectedIndex = -1
            cmbPalavaChave.Text = ""
            ' The typed text only disappears from the suggestions when it matches a suggestion
            ' exactly, since String equality is case-sensitive.
            cmbPalavaChave.Items.Remove(keyword)
            RaiseEvent AlterouKeywords()
        Else
            lblErr.Text = String.Format("A palavra-chave ""{0}"" já existe.", keyword)
            lblErr.Visible = True
            cmbPalavaChave.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' A null or empty list raises no event. Otherwise AlterouKeywords fires once, after all
    ''' removals.
    ''' </summary>
    Private Sub RemoveKeywords(keywords As IEnumerable(Of String))

        If keywords Is Nothing Then Return
        If keywords.Count = 0 Then Return

        For Each keyword As String In keywords
            lbCustomKeywords.Items.Remove(keyword)
            ' Each removed keyword becomes a suggestion, even if it was typed rather than picked.
            cmbPalavaChave.Items.Add(keyword)
        Next

        RaiseEvent AlterouKeywords()

    End Sub

    ''' <summary>
    ''' Scans the items in order and stops at the first case-insensitive match. An empty list gives
    ''' False.
    ''' </summary>
    Private Function JaExiteNaLista(lista As ListBox, keyword As String) As Boolean
        Dim jaexiste As Boolean = False

        For Each cur As Object In lista.Items
            Dim cs As String = cur.ToString
            jaexiste = (String.Compare(keyword, cs, True) = 0)
            If jaexiste Then
                Exit For
            End If
        Next

        Return jaexiste

    End Function

    Public Function Gravar() As Boolean

        If Not _canSave Then
            Return False
        End If

        ' The full current list is sent for this manual, not just the additions and removals.
        Dim kw As New CustomKeyword With {.CodigoManual = _manual.Codigo}

        Dim l As New List(Of String)
        For i As Integer = 0 To lbCustomKeywords.Items.Count - 1
            l.Add(lbCustomKeywords.Items(i).ToString())
        Next
        kw.CustomKeywords = l

        If CustomKeyword.SaveAllKeywords({kw}) Then
            ' The manual is only updated when the save succeeds. On failure it keeps its old
            ' keywords, while the list box keeps the edits.
            _manual.CustomKeywords = New Keywords(l)
            RaiseEvent GravouKeywords(_manual)
            Return True
        End If

        Return False

    End Function

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        AdicionaKeyword(cmbPalavaChave.Text)
        cmbPalavaChave.Focus()
    End Sub

    Private Sub btApagar_Click(sender As Object, e As EventArgs) Handles btApagar.Click

        Dim selected As New List(Of String)
        ' The selection is copied first because removing items from lbCustomKeywords while
        ' iterating SelectedItems would change that collection.
        For Each item As Object In lbCustomKeywords.SelectedItems
            selected.Add(item.ToString)
        Next
        RemoveKeywords(selected)

    End Sub

    Private Sub EditarCustomKeywords_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        DisposeHandlers()
    End Sub

    ''' <summary>
    ''' Removing every delegate in both invocation lists means the disposed control no longer holds
    ''' references to subscribers' handlers.
    ''' </summary>
    Private Sub DisposeHandlers()

        If GravouKeywordsEvent IsNot Nothing Then
            For Each d As [Delegate] In GravouKeywordsEvent.GetInvocationList()
                RemoveHandler GravouKeywords, DirectCast(d, GravouKeywordsEventHandler)
            Next
        End If

        If AlterouKeywordsEvent IsNot Nothing Then
            For Each d As [Delegate] In AlterouKeywordsEvent.GetInvocationList()
                RemoveHandler AlterouKeywords, DirectCast(d, AlterouKeywordsEventHandler)
            Next
        End If

    End Sub

End Class
End Namespace
