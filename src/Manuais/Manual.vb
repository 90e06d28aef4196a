Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Shared

Namespace Manuais
Public Class Manual

    Public Const separadorKeywords As Char = ","c

    Public Property Codigo As String
    Public Property NomeFicheiro As String
    Public Property Area As String
    Public Property Nome As String
    Public Property Tipo As String
    Public Property PublicoAlvo As Keywords
    Public Property Keywords As Keywords
    Public Property DataPublicacao As DateTime?
    Public Property Aplicacoes As List(Of AppItem)
    Public Property CustomKeywords As Keywords

    ''' <summary>
    ''' Every field starts non-Nothing, because Equals, GetHashCode and ContemTermos call members on
    ''' them without checking.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Codigo = ""
        NomeFicheiro = ""
        Area = ""
        Nome = ""
        Tipo = ""
        PublicoAlvo = New Keywords
        Keywords = New Keywords
        CustomKeywords = New Keywords
        ' No value means no publication date, and the date test in ContemTermos is then skipped.
        DataPublicacao = New Nullable(Of DateTime)
        Aplicacoes = New List(Of AppItem)
    End Sub

    Public Sub New(Codigo As String, NomeFicheiro As String, Area As String, Nome As String, Tipo As String, _
                   PublicoAlvo As IEnumerable(Of String), Keywords As IEnumerable(Of String), _
                   DataPublicacao As DateTime?, Aplicacoes As IEnumerable(Of String), _
                   CustomKeywords As IEnumerable(Of String))
        ' Application strings are turned into AppItem values first. Entries that match no AppItem
        ' are dropped without an error.
        Me.New(Codigo, NomeFicheiro, Area, Nome, Tipo, PublicoAlvo, Keywords, DataPublicacao, ConverteParaListaAplicacoes(Aplicacoes), CustomKeywords)
    End Sub

    ''' <summary>
    ''' Cria um objecto do tipo Manual
    ''' </summary>
    ''' <param name="Codigo"></param>
    ''' <param name="NomeFicheiro"></param>
    ''' <param name="Area"></param>
    ''' <param name="Nome"></param>
    ''' <param name="Tipo"></param>
    ''' <param name="PublicoAlvo"></param>
    ''' <param name="Keywords"></param>
    ''' <param name="DataPublicacao"></param>
    ''' <param name="Aplicacoes"></param>
    ''' <remarks></remarks>
    Public Sub New(Codigo As String, NomeFicheiro As String, Area As String, Nome As String, Tipo As String, _
                   PublicoAlvo As IEnumerable(Of String), Keywords As IEnumerable(Of String), _
                   DataPublicacao As DateTime?, Aplicacoes As IEnumerable(Of AppItem), _
                   CustomKeywords As IEnumerable(Of String))
        ' The string arguments are assigned as given, so they must not be Nothing, or Equals,
        ' GetHashCode and ContemTermos will fail. A Nothing keyword sequence just gives an empty
        ' Keywords.
        Me.New()

        Me.Codigo = Codigo
        Me.NomeFicheiro = NomeFicheiro
        Me.Area = Area
        Me.Nome = Nome
        Me.Tipo = Tipo

        Me.PublicoAlvo = New Keywords(PublicoAlvo)
        Me.Keywords = New Keywords(Keywords)
        Me.CustomKeywords = New Keywords(CustomKeywords)

        Me.DataPublicacao = DataPublicacao
        ' Aplicacoes must not be Nothing. ToList copies it, so later changes to the caller's
        ' sequence do not reach the manual.
        Me.Aplicacoes = Aplicacoes.ToList
    End Sub

    ''' <summary>
    ''' Verifica se o termo AO MENOS indicado está contido, independentemente de a palavra estar contida numa string maior
    ''' </summary>
    ''' <param name="termo"></param>
    ''' <returns></returns>
    ''' <remarks>chama ContemTermos</remarks>
    Function ContemTermo(termo As String) As Boolean
        ' With one term, the all and any modes give the same result.
        Return ContemTermos(True, {termo})
    End Function

    ''' <summary>
    ''' Verifica se os termos indicados estão contidos.
    ''' </summary>
    ''' <param name="TodosTermos">Indica se a pesquisa é por TODOS os termos ou por AO MENOS 1 termo</param>
    ''' <param name="Termos">Lista de termos a pesquisar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ContemTermos(TodosTermos As Boolean, ParamArray Termos() As String) As Boolean
        Return ContemTermos(TodosTermos, Termos.AsEnumerable)
    End Function
    ''' <summary>
    ''' Verifica se os termos indicados estão contidos.
    ''' </summary>
    ''' <param name="TodosTermos">Indica se a pesquisa é por TODOS os termos ou por AO MENOS 1 termo</param>
    ''' <param name="Termos">Lista de termos a pesquisar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ContemTermos(TodosTermos As Boolean, Termos As IEnumerable(Of String)) As Boolean
        Dim resultado As Boolean = False

        For Each t In Termos

            Dim termo As String = t
            ' The term is normalised once here. Every test below receives it already trimmed,
            ' accent-stripped and lower case.
            termo = termo.Trim.StripAccents.ToLower

            'Teste 1 + Acento + ToLower
            'pesquisa (like) as propriedades 'area'
            'depois teste 2 (local) pesquisa (like)
            'em todas as keywords e pubico alvo
            Dim Cond_TesteArea As Boolean = Area.StripAccents.ToLower.LikeAny(termo)
            Dim Cond_TesteNome As Boolean = Nome.StripAccents.ToLower.LikeAny(termo)

            Dim DataPub As Date
            'teste data
            Dim Cond_TesteData As Boolean
            ' Only the date part is compared, so the time of publication is ignored. TryParse uses
            ' the current culture, so which terms count as dates depends on it.
            If DataPublicacao IsNot Nothing AndAlso Date.TryParse(termo, DataPub) Then
                'a palavra representa uma data e a data de publicação é igual
                'ao termo
                Cond_TesteData = Date.Compare(DataPublicacao.Value.Date, DataPub.Date) = 0
            End If

            'teste aplicações
            Dim Cond_TesteAplicacoes As Boolean
            ' Any exception means the term names no application, and this test is then False.
            Try
                'o método GetValueFromDescription retorna a Descrição exacta ou
                'lança excepção se não encontrar a Descrição
                Dim a As AppItem = GetValueFromDescription(Of AppItem)(termo)
                Cond_TesteAplicacoes = (Aplicacoes.Contains(a))
            Catch ex As Exception
                'não é uma app, logo não faz sentido testar
                Cond_TesteAplicacoes = False
            End Try

            'testes com Keywords - com acentos e ToLower
            Dim cond_TesteKeywords_PublicoAlvo As Boolean = Me.PublicoAlvo.HasKeyword(termo)
            ' HasKeyword also strips accents and lowers case on the stored keywords, so the match
            ' is a substring match against the already normalised term.
            Dim Cond_TesteKeywords As Boolean = Me.Keywords.HasKeyword(termo)
            Dim Cond_TesteKeywords_Custom As Boolean = Me.CustomKeywords.HasKeyword(termo)
            'se algum teste é positivo e não é exigido que todas as condições sejam cumpridas
            Dim CondicaoCumprida As Boolean = Cond_TesteArea OrElse _
                                                Cond_TesteNome OrElse _
                                                Cond_TesteData OrElse _
                                                Cond_TesteAplicacoes OrElse _
                                                cond_TesteKeywords_PublicoAlvo OrElse _
                                                Cond_TesteKeywords OrElse _
                                                Cond_TesteKeywords_Custom
            ' In any mode the loop stops at the first matching term. In all mode it stops at the
            ' first term that fails. For example, with all mode and terms "a" and "b", a match on
            ' "a" sets True, then a miss on "b" returns False. In any mode with no match the loop
            ' runs to the end and stays False. An empty Termos returns False in both modes.
            If TodosTermos = False AndAlso CondicaoCumprida = True Then
                resultado = True
                Exit For
            ElseIf TodosTermos = True AndAlso CondicaoCumprida = False Then
                resultado = False
                Exit For
            ElseIf TodosTermos = True AndAlso CondicaoCumprida = True Then
                resultado = True
            End If
        Next

        Return resultado
    End Function

    ''' <summary>
    ''' Cria uma string formatada a partir das Apps atribuidas ao manual
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AplicacoesPrettyPrint() As String
        Dim apps As New List(Of String)
        For Each app In Aplicacoes
            'permite obter a descrição de cada AppItem
            apps.Add(app.GetDescription)
        Next
        ' Descriptions appear in the same order as Aplicacoes, duplicates included.
        Return apps.ToCsv
    End Function

    ''' <summary>
    ''' Converte uma string com a lista de aplicações em AppItem
    ''' </summary>
    ''' <param name="aplicacoes">string com descrições de AppItem separados por delimitador </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConverteParaListaAplicacoes(aplicacoes As String, Optional separador As String = ",") As List(Of AppItem)
        ' aplicacoes must not be Nothing. An empty string splits into one blank entry, which the
        ' overload below turns into an empty list.
        Return ConverteParaListaAplicacoes(aplicacoes.Split(separador))
    End Function

    ''' <summary>
    ''' Converte uma lista de string num List(Of AppItem)
    ''' </summary>
    ''' <param name="aplicacoes">lista de string contendo descrições de AppItem</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConverteParaListaAplicacoes(aplicacoes As IEnumerable(Of String)) As List(Of AppItem)
        Dim listaAplic As New List(Of AppItem)
        ' A single blank entry, such as the result of splitting an empty string, gives an empty
        ' list.
        If aplicacoes Is Nothing OrElse (aplicacoes.Count = 1 AndAlso aplicacoes(0).Trim = "") Then Return listaAplic
        Dim appI As AppItem
        Dim numero As Integer

        ' Duplicate entries are not removed, so the same AppItem can be added twice.
        For Each a In aplicacoes
            Try
                'a string pode ser um número correspondente ao nome do AppItem
                'ou pode ser a descrição do AppItem
                If Integer.TryParse(a, numero) Then
                    'converte número em AppItem
                    appI = CType(numero, AppItem)
                Else
                    'tenta obter o valor de AppItem a partir da descrição
                    appI = GetValueFromDescription(Of AppItem)(a.Trim)
                End If
                'só adiciona à lista se o AppItem existir
                If [Enum].IsDefined(GetType(AppItem), appI) Then
                    ' A numeric string casts to any integer, so this check drops numbers with no
                    ' AppItem member. For example, if 99 is not a member, "99" is skipped.
                    listaAplic.Add(appI)
                End If
            Catch ex As Exception
                'não foi possivel converter (esta string não representa um App)
            End Try
        Next
        Return listaAplic
    End Function

    ''' <summary>
    ''' Every field must match. Strings are compared case-sensitively, Aplicacoes in order, and the
    ''' keyword sets through Keywords.Equals.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Not Me.GetType Is obj.GetType Then
            Return False
        End If

        Dim manualA As Manual = CType(obj, Manual)

        'compara cada propriedade do Manual
        If (Not (Codigo.Equals(manualA.Codigo) AndAlso _
            NomeFicheiro.Equals(manualA.NomeFicheiro) AndAlso _
            Area.Equals(manualA.Area) AndAlso _
            Nome.Equals(manualA.Nome) AndAlso _
            Tipo.Equals(manualA.Tipo) AndAlso _
            PublicoAlvo.Equals(manualA.PublicoAlvo) AndAlso _
            Keywords.Equals(manualA.Keywords) AndAlso _
            DataPublicacao.Equals(manualA.DataPublicacao) AndAlso _
            Aplicacoes.SequenceEqual(manualA.Aplicacoes) AndAlso _
             CustomKeywords.Equals(manualA.CustomKeywords))) Then
            Return False
        End If

        Return True
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer
        Return Codigo.GetHashCode() Xor _
                NomeFicheiro.GetHashCode Xor _
                Area.GetHashCode Xor _
                Nome.GetHashCode Xor _
                Tipo.GetHashCode Xor _
                PublicoAlvo.GetHashCode Xor _
                Keywords.GetHashCode Xor _
                DataPublicacao.GetHashCode Xor _
                String.Join(",", Aplicacoes).GetHashCode Xor _
                CustomKeywords.GetHashCode
    End Function

End Class
End Namespace
