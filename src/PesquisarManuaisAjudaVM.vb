' Loads help-manual records from a comma-separated file into a list and then narrows that list for
' searching. The base constructor parses every row into a Manuais.Manual and attaches any custom
' keywords whose CodigoManual matches the row's code. The other constructors call it first and
' then replace the list with only the manuals tied to the given application or applications,
' optionally also restricted by target audience. DaListaManuais then returns either the stored
' list or a term-filtered copy.
Imports System.IO
Imports MilaLia.Core.Shared

Public Class PesquisarManuaisAjudaVM
    Private _listaManuais As List(Of Manuais.Manual)
    Private _listaManuaisFiltrada As List(Of Manuais.Manual)

    Public Sub New()
        _listaManuais = New List(Of Manuais.Manual)
    End Sub

    Public Sub New(ByVal CaminhoFicheiroCSV As String)
        ' Runs first so the list exists; a blank path or a missing file leaves it empty instead of
        ' failing.
        MyClass.New
        If CaminhoFicheiroCSV <> "" AndAlso File.Exists(CaminhoFicheiroCSV) Then

            Dim manual As Manuais.Manual
            Dim id As String
            Dim nomeFicheiro As String
            Dim area As String
            Dim nome As String
            Dim tipo As String
            Dim publicoAlvo As IEnumerable(Of String)
            Dim keywords As IEnumerable(Of String)
            Dim DataPublicao As Date?
            Dim aplicacoes As IEnumerable(Of String)
            Dim allKeywords = Manuais.CustomKeyword.GetAllKeywords
            Dim dataLida As Date

            ' Quoted fields may contain commas, so a multi-value column such as "a,b" arrives as
            ' one field and is split later.
            Using fieldParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(CaminhoFicheiroCSV)
                fieldParser.TextFieldType = FileIO.FieldType.Delimited
                fieldParser.Delimiters = New String() {","}
                fieldParser.HasFieldsEnclosedInQuotes = True

                Do While Not fieldParser.EndOfData
                    Try
                        'ler linha
                        Dim campos = fieldParser.ReadFields

                        'verificar se é a linha de headers - ignorar
                        If campos(0).ToLower = "codigo" AndAlso
                           campos(1).ToLower = "nomeficheiro" AndAlso
                           campos(2).ToLower = "area" AndAlso
                           campos(6).ToLower = "keywords" Then
                            ' The header is recognised case-insensitively from columns 0, 1, 2 and
                            ' 6; a header with fewer than seven fields throws and is skipped by
                            ' the catch below instead.
                            Continue Do
                        End If
                        id = campos(0)
                        nomeFicheiro = campos(1)
                        area = campos(2)
                        nome = campos(3)
                        tipo = campos(4)
                        ' A field "a,b" becomes {"a","b"}; an empty field becomes one empty
                        ' string.
                        publicoAlvo = campos(5).Split(",")
                        keywords = campos(6).Split(",")
                        ' A date that cannot be parsed is stored as Nothing rather than rejecting
                        ' the row.
                        DataPublicao = If(Date.TryParse(campos(7), dataLida), dataLida, New Date?)
                        aplicacoes = campos(8).Split(",")
                        ' Takes the CustomKeywords of the first matching entry, or of a newly
                        ' constructed CustomKeyword when none matches; if no keyword source exists
                        ' the value is Nothing.
                        Dim customKeywords As IEnumerable(Of String) = If(allKeywords Is Nothing, Nothing, allKeywords.AsParallel.Where(Function(ck As Manuais.CustomKeyword) ck.CodigoManual = id).DefaultIfEmpty(New Manuais.CustomKeyword).FirstOrDefault.CustomKeywords)
                        'criar manual
                        manual = New Manuais.Manual(id, nomeFicheiro, area, nome, tipo, publicoAlvo, keywords, DataPublicao, aplicacoes, customKeywords)
                        'adicionar manual
                        _listaManuais.Add(manual)
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ' The parser has already moved past the bad line, so reading resumes with
                        ' the next row.
                        Continue Do
                    Catch ex As IndexOutOfRangeException
                        ' A line with fewer than nine fields is skipped too.
                        Continue Do
                    End Try

                Loop
            End Using


        End If

    End Sub

    Public Sub New(ByVal CaminhoFicheiroCSV As String, ByVal AplicacaoOrigem As AppItem)
        Me.New(CaminhoFicheiroCSV, AplicacaoOrigem, Nothing)
    End Sub

    Public Sub New(ByVal CaminhoFicheiroCSV As String, ByVal AplicacaoOrigem As AppItem, ByVal RestricoesPublicoAlvo As IEnumerable(Of String))
        MyClass.New(CaminhoFicheiroCSV)

        ' Nothing or an empty restriction list applies only the application filter.
        If RestricoesPublicoAlvo Is Nothing OrElse RestricoesPublicoAlvo.Count = 0 Then
            _listaManuais = _listaManuais.AsParallel.Where(Function(x) x.Aplicacoes.Contains(AplicacaoOrigem)).ToList
        Else
            _listaManuais = _listaManuais.AsParallel.Where(Function(x) x.Aplicacoes.Contains(AplicacaoOrigem) AndAlso _
                                               x.PublicoAlvo.HasKeywords(False, RestricoesPublicoAlvo)).ToList
        End If

    End Sub

    Public Sub New(ByVal CaminhoFicheiroCSV As String, ByVal AplicacoesOrigem As IEnumerable(Of AppItem))
        Me.New(CaminhoFicheiroCSV, AplicacoesOrigem, Nothing)
    End Sub

    Public Sub New(ByVal CaminhoFicheiroCSV As String, ByVal AplicacoesOrigem As IEnumerable(Of AppItem), ByVal RestricoesPublicoAlvo As IEnumerable(Of String))
        MyClass.New(CaminhoFicheiroCSV)

        If RestricoesPublicoAlvo Is Nothing OrElse RestricoesPublicoAlvo.Count = 0 Then
            ' A manual survives if any of its applications is in the given set, so an empty set
            ' removes every manual.
            _listaManuais = _listaManuais.AsParallel.Where(Function(x) x.Aplicacoes.Any(Function(a) AplicacoesOrigem.Contains(a))).ToList
        Else
            _listaManuais = _listaManuais.AsParallel.Where(Function(x) x.Aplicacoes.Any(Function(a) AplicacoesOrigem.Contains(a)) AndAlso _
                                               x.PublicoAlvo.HasKeywords(False, RestricoesPublicoAlvo)).ToList
        End If

    End Sub

    Public Function DaListaManuais() As List(Of Manuais.Manual)
        ' Returns the stored list itself, so changes by the caller alter this object's list.
        Return _listaManuais
    End Function

    Public Function DaListaManuais(ByVal termos As IEnumerable(Of String)) As List(Of Manuais.Manual)
        ' With Nothing or no terms every manual is returned; either way the result is a new list
        ' that replaces the previous filtered result.
        If termos IsNot Nothing AndAlso termos.Count > 0 Then
            _listaManuaisFiltrada = _listaManuais.AsParallel.Where(Function(x) x.ContemTermos(False, termos)).ToList
        Else
            _listaManuaisFiltrada = _listaManuais.AsParallel.Where(Function(x) True).ToList
        End If
        Return _listaManuaisFiltrada
    End Function

End Class
