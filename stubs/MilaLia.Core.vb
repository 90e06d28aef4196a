' Stand-in for MilaLia.Core, the maker's core library: the base of the web user controls (whose
' SendFile is the browser's download), the maker's applications and the string extensions that
' the library calls.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text

Namespace MilaLia.Core
    Public Enum DownloadContentType
        None
    End Enum
End Namespace

Namespace MilaLia.Core.Web
    Public Class UserControlBase
        Inherits Gizmox.WebGUI.Forms.UserControl

        ''' <summary>Sends the file at path to the user under fileName.</summary>
        Protected Sub SendFile(path As String, fileName As String, contentType As DownloadContentType)
            SendFile(IO.File.ReadAllBytes(path), fileName, contentType)
        End Sub

        ''' <summary>
        ''' Sends bytes to the user as a file named fileName. In the web framework this is the
        ''' browser's download; here the file is written under its name into the folder that the
        ''' MILALIA_DOWNLOADS setting names (else "Downloads" in the current folder).
        ''' </summary>
        Protected Sub SendFile(bytes As Byte(), fileName As String, contentType As DownloadContentType)
            Dim folder = If(Environment.GetEnvironmentVariable("MILALIA_DOWNLOADS"), "Downloads")
            IO.Directory.CreateDirectory(folder)
            IO.File.WriteAllBytes(IO.Path.Combine(folder, IO.Path.GetFileName(fileName)), bytes)
        End Sub
    End Class
End Namespace

Namespace MilaLia.Core.[Shared]
    ''' <summary>
    ''' The maker's applications. Each description is lower case and without accents, the form in
    ''' which a search term is compared with it.
    ''' </summary>
    Public Enum AppItem
        <Description("contabilidade")> Contabilidade = 1
        <Description("vencimentos")> Vencimentos = 2
        <Description("faturacao")> Faturacao = 3
        <Description("stocks")> Stocks = 4
    End Enum
End Namespace

Namespace MilaLia.Core.Extensions
    Public Module StringExtensions

        ''' <summary>The string without its diacritics: "Faturação" gives "Faturacao".</summary>
        <Extension>
        Public Function StripAccents(value As String) As String
            Dim result As New StringBuilder
            For Each c In value.Normalize(NormalizationForm.FormD)
                If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then result.Append(c)
            Next
            Return result.ToString().Normalize(NormalizationForm.FormC)
        End Function

        ''' <summary>True when the string contains any of the terms.</summary>
        <Extension>
        Public Function LikeAny(value As String, ParamArray terms As String()) As Boolean
            Return terms.Any(Function(t) value.Contains(t))
        End Function

        <Extension>
        Public Function FormatWith(format As String, ParamArray args As Object()) As String
            Return String.Format(format, args)
        End Function

        ''' <summary>The value's DescriptionAttribute, else its name.</summary>
        <Extension>
        Public Function GetDescription(value As [Enum]) As String
            Dim attribute = value.GetType().GetField(value.ToString()).GetCustomAttribute(Of DescriptionAttribute)()
            Return If(attribute Is Nothing, value.ToString(), attribute.Description)
        End Function

    End Module
End Namespace

Namespace MilaLia.Core.Extensions.Collections
    Public Module CollectionExtensions
        <Extension>
        Public Function ToCsv(values As IEnumerable(Of String)) As String
            Return String.Join(",", values)
        End Function
    End Module
End Namespace
