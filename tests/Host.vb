Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What a host application gives the controls: a manuals CSV and folder made for the test, the
''' stand-ins' settings pointed at temporary folders, and a window to place a control in.
''' </summary>
Public Class Host
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "manuais-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Csv As String = Path.Combine(Folder, "manuais.csv")
    Public ReadOnly Manuais As String = Path.Combine(Folder, "manuais")
    Public ReadOnly Downloads As String = Path.Combine(Folder, "downloads")
    Private ReadOnly windows As New List(Of Form)

    ''' <summary>M5 is malformed, M6 is short, M3's date can't be read and M4's file is missing.</summary>
    Public Sub New(Optional storage As Boolean = True)
        Directory.CreateDirectory(Path.Combine(Manuais, "sub"))
        File.WriteAllText(Csv, String.Join(vbLf,
            "Codigo,NomeFicheiro,Area,Nome,Tipo,PublicoAlvo,Keywords,DataPublicacao,Aplicacoes",
            "M1,a.txt,Faturação,Emissão de faturas,Manual,""Técnicos,Gestores"",""fatura,nota de crédito"",2024-06-20,""faturacao,1""",
            "M5,""x""y,Stocks,Linha inválida,Manual,Técnicos,stock,2024-01-01,stocks",
            "M2,sub/b.txt,Contabilidade,Fecho do ano,Manual,Supervisores,""fecho,IRC"",2024-11-30,contabilidade",
            "M3,c.txt,Vencimentos,Folha de ponto,Guia,Colaboradores,""folha de ponto,férias"",sem data,2",
            "M4,d.txt,Stocks,Inventário,Manual,Técnicos,inventário,2023-12-01,stocks",
            "M6,e.txt,Stocks"))
        File.WriteAllText(Path.Combine(Manuais, "a.txt"), "manual A")
        File.WriteAllText(Path.Combine(Manuais, "sub", "b.txt"), "manual B")
        File.WriteAllText(Path.Combine(Manuais, "c.txt"), "manual C")
        Environment.SetEnvironmentVariable("MILALIA_DOWNLOADS", Downloads)
        Environment.SetEnvironmentVariable("GALMELIO_STORAGE", If(storage, Path.Combine(Folder, "storage"), Nothing))
    End Sub

    ''' <summary>Places the control in a window and shows it.</summary>
    Public Function Show(Of T As Control)(control As T) As T
        Dim window As New Form With {.Width = 1000, .Height = 500}
        window.Controls.Add(control)
        window.Show()
        Application.DoEvents()
        windows.Add(window)
        Return control
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        windows.ForEach(Sub(w) w.Dispose())
        Environment.SetEnvironmentVariable("GALMELIO_STORAGE", Nothing)
        Environment.SetEnvironmentVariable("MILALIA_DOWNLOADS", Nothing)
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>A user's acts on a control's parts, through their own handling of input.</summary>
Public Module User
    Public Function Part(Of T As Control)(control As Control, name As String) As T
        Return CType(control.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Clicks into the box from elsewhere, types the text and, if asked, presses Enter.</summary>
    Public Sub Type(box As TextBox, text As String, Optional enter As Boolean = False)
        box.Parent.SelectNextControl(box, True, True, True, True)
        box.Focus()
        Application.DoEvents()
        box.Text = text
        If enter Then GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Enter)})
    End Sub

    Public Sub ClickCell(grid As DataGridView, column As Integer, row As Integer)
        Dim bounds = grid.GetCellDisplayRectangle(column, row, False)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, bounds.X + bounds.Width \ 2, bounds.Y + bounds.Height \ 2, 0)
        Cursor.Position = grid.PointToScreen(args.Location)
        grid.Focus()
        For Each method In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {args})
        Next
    End Sub

    ''' <summary>Moves the focus to the control, as a click on it does.</summary>
    Public Sub FocusOn(target As Control)
        target.Focus()
        Application.DoEvents()
    End Sub

    Public Sub DoubleClickCell(grid As DataGridView, column As Integer, row As Integer)
        ClickCell(grid, column, row)
        ClickCell(grid, column, row)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {EventArgs.Empty})
    End Sub

    ''' <summary>Types the text into a cell and leaves it, as a user editing the grid does.</summary>
    Public Sub EditCell(grid As DataGridView, column As Integer, row As Integer, text As String)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    ''' <summary>The values shown in a column, top to bottom.</summary>
    Public Function Column(grid As DataGridView, name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) If(r.Cells(name).Value, "").ToString()).ToArray()
    End Function
End Module
