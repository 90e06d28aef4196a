' The example host: one window with the search control and the keywords grid, placed and joined as
' one of the maker's applications would place them. Start it from the README.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Gizmox.WebGUI.Common.Resources
Imports ManuaisAjuda.Forms
Imports ManuaisAjuda.Manuais
Imports MilaLia.Core.Shared

Public Module Program
    Public Sub Main()
        Application.Run(New MainWindow())
    End Sub
End Module

Public Class MainWindow
    Inherits Form

    ''' <summary>
    ''' Both paths resolve against the application's base folder, not the current directory, so the
    ''' files are found wherever the program is started from.
    ''' </summary>
    Private ReadOnly Data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
    Private ReadOnly Csv As String = Path.Combine(Data, "manuais.csv")
    Private WithEvents Pesquisar As New PesquisarManuaisAjuda()
    ''' <summary>
    ''' Top 380 puts the grid below the search control; the button at Top 770 sits inside the
    ''' 800-pixel-high client area set in New.
    ''' </summary>
    Private WithEvents Gerir As New GerirCustomKeywords With {.Top = 380}
    Private WithEvents BtGravar As New Button With {.Text = "Gravar palavras-chave", .Top = 770, .Left = 10, .Width = 160}

    Public Sub New()
        Text = "Manuais de ajuda"
        ClientSize = New Size(925, 800)
        Controls.AddRange({Pesquisar, Gerir, BtGravar})
        ' All six skin names are empty, and only the edit-column image is given. ResourceHandle
        ' loads data/editar.png as it is built, so a missing file fails here, before the window
        ' shows.
        Gerir.SetCustomTemplate("", "", "", "", "", "", New ResourceHandle(Path.Combine(Data, "editar.png")))
        Gerir.PopulateForm(Csv)
        ' The search loads after the grid, from the same CSV.
        CarregaPesquisa()
    End Sub

    ''' <summary>(Re)loads the search control, so that it finds manuals by their saved keywords.</summary>
    Private Sub CarregaPesquisa()
        ' Set before every PopulateForm, the first one and each reload after a save alike.
        Pesquisar._NeedRefresh = True
        Pesquisar.PopulateForm(Csv, Path.Combine(Data, "manuais"), {AppItem.Contabilidade, AppItem.Vencimentos})
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        Gerir.Gravar()
    End Sub

    Private Sub Gerir_GravouKeywords() Handles Gerir.GravouKeywords
        ' A save from the grid reloads the search, so it finds manuals by the keywords just saved.
        CarregaPesquisa()
    End Sub

    Private Sub Gerir_EditarManual(manual As Manual, sugestoes As IEnumerable(Of String)) Handles Gerir.EditarManual
        Dim editor As New EditarCustomKeywords()
        editor.PopulateForm(manual, sugestoes)
        ' The dialog is 35 pixels taller than the editor to hold the Gravar button, placed 5
        ' pixels below it.
        Using dialog As New Form With {.Text = editor.Text, .ClientSize = New Size(editor.Width, editor.Height + 35)}
            Dim gravar As New Button With {.Text = "Gravar", .Left = 139, .Top = editor.Height + 5}
            ' The dialog closes only when the editor's Gravar returns True; otherwise it stays
            ' open for another try.
            AddHandler gravar.Click, Sub() If editor.Gravar() Then dialog.Close()
            ' After the editor saves, the grid's row and the search are both refreshed with the
            ' saved manual.
            AddHandler editor.GravouKeywords, Sub(gravado As Manual)
                                                  Gerir.ActualizaManual(gravado)
                                                  CarregaPesquisa()
                                              End Sub
            dialog.Controls.AddRange({editor, gravar})
            ' ShowDialog blocks until the dialog closes; leaving Using disposes the dialog along
            ' with the editor and button it contains.
            dialog.ShowDialog(Me)
        End Using
    End Sub
End Class
