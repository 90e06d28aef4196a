Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Collections

Namespace Manuais
''' <summary>
''' Classe para tratar as keywords associadas a um Manual
''' </summary>
''' <remarks></remarks>
Public Class Keywords

    ''' <summary>
    ''' Variavel de suporte à Property Items
    ''' </summary>
    ''' <remarks></remarks>
    Private _keywords As List(Of String)
    ''' <summary>
    ''' Lista de keywords
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Items() As List(Of String)
        Get
            Return _keywords
        End Get
    End Property


    Sub New()
        _keywords = New List(Of String)
    End Sub
    Sub New(ParamArray words() As String)
        Me.New()
        Me.AddKeywords(words)
    End Sub
    Sub New(words As IEnumerable(Of String))
        Me.New()
        Me.AddKeywords(words)
    End Sub

    ''' <summary>
    ''' Adiciona uma Keyword à lista de Keywords
    ''' </summary>
    ''' <param name="word">string com uma palavra ou frase</param>
    ''' <remarks></remarks>
    Sub AddKeyword(word As String)
        AddKeywords({word})
    End Sub
    ''' <summary>
    ''' Adiciona uma ou mais Keywords à lista de Keywords
    ''' </summary>
    ''' <param name="words">array de string</param>
    ''' <remarks></remarks>
    Sub AddKeywords(ParamArray words() As String)
        AddKeywords(words.AsEnumerable)
    End Sub
    ''' <summary>
    ''' Adiciona uma lista de Keywords
    ''' </summary>
    ''' <param name="words">lista de strings</param>
    ''' <remarks></remarks>
    Sub AddKeywords(words As IEnumerable(Of String))
        ' A Nothing or empty sequence leaves the list unchanged. Count walks the whole sequence
        ' once before it is read again below.
        If words Is Nothing OrElse words.Count = 0 Then
            Exit Sub
        End If
        'obtém a lista de Keywords, com trim(), e não string vazias
        _keywords.AddRange(TrimKeywords(words))
        'converte para lista AsParallel, para obter automaticamente as keywords distintas
        _keywords = _keywords.AsParallel.AsOrdered.Distinct.ToList
    End Sub
    ''' <summary>
    ''' Remove uma Keywords da lista
    ''' </summary>
    ''' <param name="word">a string com a keyword</param>
    ''' <remarks></remarks>
    Sub RemoveKeyword(word As String)
        RemoveKeywords({word})
    End Sub
    ''' <summary>
    ''' Remove as keywords indicadas
    ''' </summary>
    ''' <param name="words">uma lista de string</param>
    ''' <remarks></remarks>
    Sub RemoveKeywords(ParamArray words() As String)
        RemoveKeywords(words.AsEnumerable)
    End Sub
    ''' <summary>
    ''' remove as keywords indicadas
    ''' </summary>
    ''' <param name="words">uma lista de string</param>
    ''' <remarks></remarks>
    Sub RemoveKeywords(words As IEnumerable(Of String))
        If words Is Nothing OrElse words.Count = 0 Then
            Exit Sub
        End If
        'obtém a lista de Keywords, com trim(), e não string vazias
        For Each word In TrimKeywords(words)
            ' Remove takes out only the first exact, case-sensitive match. Distinct in AddKeywords
            ' keeps one copy of each entry, so that one call is enough.
            _keywords.Remove(word)
        Next
    End Sub

    ''' <summary>
    ''' Verifica se tem uma Keyword indicada
    ''' </summary>
    ''' <param name="word">string com a keyword</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function HasKeyword(word As String) As Boolean
        ' With a single word, the all and any modes give the same answer.
        Return HasKeywords(True, {word}.ToList)
    End Function
    ''' <summary>
    ''' Verifica se todas ou pelo menos alguma das Keywords (palavras chave) indicadas estão na lista
    ''' </summary>
    ''' <param name="All">se TRUE, todas as keywords têm de estar contidas, se FALSE, uma é suficiente</param>
    ''' <param name="words">uma lista de strings com a keyword a verificar</param>
    ''' <returns></returns>
    ''' <remarks>http://stackoverflow.com/questions/4915041/easy-way-to-see-if-a-liststring-contains-an-item-regardless-of-case-in-net</remarks>
    Function HasKeywords(All As Boolean, ParamArray words() As String) As Boolean
        Return HasKeywords(All, words.ToList)
    End Function
    ''' <summary>
    ''' Verifica se todas ou pelo menos alguma das Keywords (palavras chave) indicadas estão na lista
    ''' </summary>
    ''' <param name="All">se TRUE, todas as keywords têm de estar contidas, se FALSE, uma é suficiente</param>
    ''' <param name="words">uma lista de strings com a keyword a verificar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function HasKeywords(All As Boolean, words As IEnumerable(Of String)) As Boolean
        'http://stackoverflow.com/questions/4915041/easy-way-to-see-if-a-liststring-contains-an-item-regardless-of-case-in-net
        Dim count As Integer = 0
        For Each w In words
            For Each item In _keywords
                ' This is a substring match after stripping accents and lowering case on both
                ' sides. For example, the keyword "Faturação eletrónica" matches the search word
                ' "FATURA". Exit For counts each search word at most once, so count never exceeds
                ' words.Count.
                If item.StripAccents.ToLower.Contains(w.StripAccents.ToLower) Then
                    count += 1
                    Exit For
                End If
            Next
        Next
        'todos os itens presentes?
        If All = True Then
            ' Duplicate search words are each counted, so this still holds for them. An empty
            ' words list gives 0 = 0, which is True in all mode.
            Return words.Count = count
        Else
            ' In any mode an empty words list gives False.
            Return count > 0
        End If
    End Function

    Public Overrides Function ToString() As String
        If _keywords IsNot Nothing AndAlso _keywords.Count > 0 Then
            Return _keywords.ToCsv
        Else
            ' Empty string when there are no keywords.
            Return ""
        End If
    End Function

    ''' <summary>
    ''' a partir de uma lista de palavras, trim, e retorna a lista sem palavras vazias
    ''' </summary>
    ''' <param name="words"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function TrimKeywords(words As IEnumerable(Of String)) As IEnumerable(Of String)
        Dim keywordsTrimed As New List(Of String)
        For Each w In words
            ' Elements must not be Nothing, because Trim is called on each one.
            Dim trimed As String = w.Trim
            'adiciona apenas se for uma keyword (palavra ou frase)
            If Not String.IsNullOrWhiteSpace(trimed) Then keywordsTrimed.Add(trimed)
        Next
        Return keywordsTrimed
    End Function


    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Not Me.GetType Is obj.GetType Then
            Return False
        End If

        Dim kwA As Keywords = CType(obj, Keywords)

        ' The comparison is element by element and case-sensitive, so the same keywords in a
        ' different order are not equal.
        Return _keywords.SequenceEqual(kwA._keywords)
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer
        ' Built from the items in order, as Equals compares them.
        Return ToString().GetHashCode()
    End Function

End Class
End Namespace
