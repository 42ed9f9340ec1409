<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Closes the modal boxes and windows that a test's action opens, keeping the message boxes' text.
''' Other windows are handed to OnForm before they are closed.
''' </summary>
Public Class Dialogs
    Public Messages As New List(Of String)
    Public Opened As New List(Of Form)
    Public OnForm As Action(Of Form)

    Public Sub Run(ByVal action As Action)
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim boxes As New List(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If known.Contains(f) OrElse Not f.Visible Then Continue For
                                   Dim field = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   If field IsNot Nothing Then
                                       ' A box closed while it is still being shown stays open, so it is closed on every tick.
                                       If Not boxes.Contains(f) Then boxes.Add(f) : Messages.Add(CStr(field.GetValue(f)))
                                   Else
                                       known.Add(f)
                                       Opened.Add(f)
                                       If OnForm IsNot Nothing Then OnForm(f)
                                   End If
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub
End Class

Public Module TestDir
    ''' <summary>A fresh folder that Curdr and DirName point at; messages in Japanese.</summary>
    Public Function Fresh() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "axisrot-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Globals.Curdr = d
        Globals.DirName = d
        Globals.English = False
        Return d
    End Function
End Module

Public Module FileDialogs
    ''' <summary>Types a path into Mono's open-file window and presses its Open button.</summary>
    Public Sub Pick(ByVal w As Form, ByVal file As String)
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             all.Add(c)
                                             For Each k As Control In c.Controls : walk(k) : Next
                                         End Sub
        walk(w)
        all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
    End Sub
End Module

Public Module GridCells
    ''' <summary>Whether anything but the background is drawn inside a grid cell, as on the screen.</summary>
    Public Function CellShowsText(ByVal grid As DataGridView, ByVal col As Integer, ByVal row As Integer) As Boolean
        Using bmp As New Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(bmp, New Rectangle(0, 0, grid.Width, grid.Height))
            Dim r = grid.GetCellDisplayRectangle(col, row, False)
            r.Inflate(-3, -3)
            Dim back = bmp.GetPixel(r.Right - 1, r.Bottom - 1)
            For x = r.Left To r.Right - 1
                For y = r.Top To r.Bottom - 1
                    If bmp.GetPixel(x, y) <> back Then Return True
                Next
            Next
        End Using
        Return False
    End Function
End Module
