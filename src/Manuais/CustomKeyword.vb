' Stores a manual's custom keyword list through ModelPersister under a key built from the type's
' full name and CodigoManual. Shared helpers load all entries, load one by manual code, save a
' batch, and report whether the persister can be used. The read helpers turn an ArgumentException
' into Nothing.
Imports GalmelioServices

Namespace Manuais
    Public Class CustomKeyword

        Public Property CodigoManual As String
        Public Property CustomKeywords As IEnumerable(Of String)

        Public Function GetKeywords() As Keywords
            Return New Keywords(Me.CustomKeywords)
        End Function

        Private Function GenerateKey() As String
            ' With CodigoManual "M1", the key is the full type name followed by "#M1".
            Return Me.GetType().FullName & "#" & Me.CodigoManual
        End Function

        Private Sub Save()
            ' A new Guid is passed on each call, so only the key supplement stays the same across
            ' saves of the same manual.
            ModelPersister.UpsertWithKeySuplement(Me, Guid.NewGuid(), Me.GenerateKey())
        End Sub

#Region "Shared"

        Protected Friend Shared Function GetAllKeywords() As IEnumerable(Of CustomKeyword)
            Try
                Return ModelPersister.GetModels(Of CustomKeyword)().Values
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Protected Friend Shared Function SaveAllKeywords(ByVal list As IEnumerable(Of CustomKeyword)) As Boolean
            Dim _result As Boolean = True

            ' Saving continues after a failure; only ArgumentException is caught, and any such
            ' failure makes the result False.
            For Each model As CustomKeyword In list
                Try
                    model.Save()
                Catch ex As ArgumentException
                    _result = False
                End Try
            Next

            Return _result
        End Function

        Protected Friend Shared Function CanSave() As Boolean
            Return ModelPersister.CanUse()
        End Function

        Protected Friend Shared Function GetKeywordByCodigo(ByVal codigoManual As String) As CustomKeyword
            If String.IsNullOrWhiteSpace(codigoManual) Then Return Nothing

            Try
                Return ModelPersister.GetModels(Of CustomKeyword)(codigoManual).FirstOrDefault().Value
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

#End Region

    End Class
End Namespace
