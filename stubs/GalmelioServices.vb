' Stand-in for GalmelioServices, the maker's storage service. ModelPersister keeps the models as
' JSON in models.json, in the folder that the GALMELIO_STORAGE setting names.
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace GalmelioServices
    Public Class ModelPersister

        Private Class Entry
            Public Property Id As Guid
            Public Property Key As String
            Public Property Type As String
            Public Property Model As JToken
        End Class

        Private Shared ReadOnly Property Folder As String
            Get
                Return Environment.GetEnvironmentVariable("GALMELIO_STORAGE")
            End Get
        End Property

        ''' <summary>True when GALMELIO_STORAGE names a folder that can be written (it is created if missing).</summary>
        Public Shared Function CanUse() As Boolean
            If String.IsNullOrWhiteSpace(Folder) Then Return False
            Try
                Directory.CreateDirectory(Folder)
                Dim probe = Path.Combine(Folder, Path.GetRandomFileName())
                File.WriteAllText(probe, "")
                File.Delete(probe)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Stores the model under key; a model already under that key is replaced.</summary>
        Public Shared Sub UpsertWithKeySuplement(model As Object, id As Guid, key As String)
            Dim entries = Load()
            entries.RemoveAll(Function(e) e.Key = key)
            entries.Add(New Entry With {.Id = id, .Key = key, .Type = model.GetType().FullName, .Model = JToken.FromObject(model)})
            File.WriteAllText(Path.Combine(Folder, "models.json"), JsonConvert.SerializeObject(entries, Formatting.Indented))
        End Sub

        ''' <summary>Every stored T, by id.</summary>
        Public Shared Function GetModels(Of T)() As Dictionary(Of Guid, T)
            Return Find(Of T)(Function(e) e.Type = GetType(T).FullName)
        End Function

        ''' <summary>The T stored under the key that T's full name, "#" and key make.</summary>
        Public Shared Function GetModels(Of T)(key As String) As Dictionary(Of Guid, T)
            Return Find(Of T)(Function(e) e.Key = GetType(T).FullName & "#" & key)
        End Function

        Private Shared Function Find(Of T)(match As Func(Of Entry, Boolean)) As Dictionary(Of Guid, T)
            Return Load().Where(match).ToDictionary(Function(e) e.Id, Function(e) e.Model.ToObject(Of T)())
        End Function

        Private Shared Function Load() As List(Of Entry)
            If Not CanUse() Then Throw New ArgumentException("GALMELIO_STORAGE does not name a folder that can be written.")
            Dim store = Path.Combine(Folder, "models.json")
            If Not File.Exists(store) Then Return New List(Of Entry)
            Return JsonConvert.DeserializeObject(Of List(Of Entry))(File.ReadAllText(store))
        End Function

    End Class
End Namespace
