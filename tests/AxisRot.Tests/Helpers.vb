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
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If known.Contains(f) OrElse Not f.Visible Then Continue For
                                   known.Add(f)
                                   Dim field = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   If field IsNot Nothing Then
                                       Messages.Add(CStr(field.GetValue(f)))
                                   Else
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
