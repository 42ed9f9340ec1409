''' <summary>
''' Exercises FormMain's start-up and the windows behind its buttons. OpenMain writes Language.ini
''' (the language, then ON or OFF for the language button) and Parameter.ini (the editor, three
''' speeds, then the G00 and G01 corrections) next to the executable before it shows the form, so
''' each test starts from the same settings. The tests then check the globals that FormMain fills
''' from these files and what is saved back on exit. They also cover the single-instance mutex, the
''' licence refusals, the registry marker behind the maintenance window, and the news link.
''' </summary>
Public Class MainTests
    Private Function OpenMain(ByVal lang As String) As FormMain
        File.WriteAllText(Path.Combine(Application.StartupPath, "Language.ini"), lang)
        File.WriteAllText(Path.Combine(Application.StartupPath, "Parameter.ini"), "myedit" & vbLf & "6000" & vbLf & "5000" & vbLf & "3000" & vbLf & "0.5" & vbLf & "0.2")
        Dim f As New FormMain
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub StartReadsLanguageAndParameters()
        Dim f = OpenMain("JAPANESE" & vbLf & "OFF")
        Assert.False(English)
        ' OFF on the second line of Language.ini hides the language button.
        Assert.False(f.btnEnglish.Visible)
        Assert.Equal("軸変換", f.BtnStart.Text)
        Assert.Equal("myedit", UseEditor)
        Assert.Equal(5000, FastY)
        Assert.Equal(0.2, G01Hosei)
        f.Close()
        ' A non-numeric second value makes start-up report that Parameter.ini cannot be read.
        File.WriteAllText(Path.Combine(Application.StartupPath, "Parameter.ini"), "ed" & vbLf & "abc")
        Dim g As New FormMain, dlg As New Dialogs
        dlg.Run(Sub() g.Show())
        Assert.Contains("Parameter.iniファイルが読めません。", dlg.Messages.Single)
        g.Close()
        ' A second start while this thread holds the program's mutex closes and leaves Parameter.ini alone.
        Dim ini = Path.Combine(Application.StartupPath, "Parameter.ini")
        ' Back-dating the file lets the final assertion detect any rewrite by the refused
        ' instance.
        File.SetLastWriteTime(ini, New Date(2000, 1, 1))
        ' A Mutex is owned per thread and can be re-entered by its owner, so the second FormMain
        ' must start on another thread, in STA as Windows Forms needs, to find the name already
        ' taken.
        Using m As New Threading.Mutex(False, "AxisRot")
            Assert.True(m.WaitOne(0))
            Dim h As FormMain = Nothing, dlg2 As New Dialogs
            Dim other As New Threading.Thread(Sub()
                                                  h = New FormMain
                                                  dlg2.Run(Sub() h.Show())
                                              End Sub)
            other.SetApartmentState(Threading.ApartmentState.STA)
            other.Start() : other.Join()
            m.ReleaseMutex()
            Assert.Equal({"すでにアプリケーションが起動しています。"}, dlg2.Messages)
            ' The refused instance shows the already-running message and disposes itself.
            Assert.True(h.IsDisposed)
        End Using
        Assert.Equal(New Date(2000, 1, 1), File.GetLastWriteTime(ini))
    End Sub

    <Fact>
    Public Sub LanguageButtonSwitchesBothWays()
        Dim f = OpenMain("ENGLISH" & vbLf & "ON")
        ' In English the language button offers the other language, Japanese.
        Assert.Equal("Japanese", f.btnEnglish.Text)
        Assert.Equal("END", f.BtnEnd.Text)
        f.btnEnglish.PerformClick()
        Assert.False(English)
        Assert.Equal("終了", f.BtnEnd.Text)
        Assert.Equal("English", f.btnEnglish.Text)
        f.btnEnglish.PerformClick()
        Assert.Equal("Axis Rot", f.BtnStart.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ParameterWindowValuesAreSavedOnExit()
        Dim f = OpenMain("JAPANESE" & vbLf & "ON")
        Dim s As New FormSet
        Dim dlg As New Dialogs
        s.Show()
        s.txtFastX.Text = "abc"
        ' A non-numeric speed is refused with a message, and FastX keeps the 6000 read from
        ' Parameter.ini.
        dlg.Run(Sub() s.btnOK.PerformClick())
        Assert.Equal({"数値を入力してください。"}, dlg.Messages)
        Assert.Equal(6000, FastX)
        s.Close()
        ' The FormSet opened by btnSet is filled in and confirmed through OnForm, because Dialogs
        ' would otherwise close it unchanged.
        dlg.OnForm = Sub(w)
                         Dim t As FormSet = w
                         t.txtFastX.Text = "7000"
                         t.txtG00.Text = "0.7"
                         t.btnOK.PerformClick()
                     End Sub
        dlg.Run(Sub() f.btnSet.PerformClick())
        Assert.Equal(7000, FastX)
        f.Close()
        ' The new values reach Parameter.ini when the main form closes, in the same six-line
        ' layout that OpenMain wrote.
        Assert.Equal({"myedit", "7000", "5000", "3000", "0.7", "0.2"}, File.ReadAllLines(Path.Combine(Application.StartupPath, "Parameter.ini")))
        ' FastX is zeroed so that the reopened form must read 7000 back from the file.
        FastX = 0
        Dim g As New FormMain
        g.Show()
        Assert.Equal(7000, FastX)
        g.Close()
    End Sub

    <Fact>
    Public Sub LicenceCheckRefusesAndTheGuardedWindowsStayClosed()
        Dim f = OpenMain("ENGLISH" & vbLf & "ON")
        Dim dlg As New Dialogs
        ' RightUser.Ask returns an empty string here, so each of these three buttons must refuse
        ' with the broken-DLL message and open no window.
        dlg.Run(Sub() f.BtnStart.PerformClick())
        dlg.Run(Sub() f.btn90rot.PerformClick())
        dlg.Run(Sub() f.btnPlot.PerformClick())
        Assert.Equal(3, dlg.Messages.Count)
        Assert.All(dlg.Messages, Sub(m) Assert.Equal("AxisRot_UserMath.dll is broken.", m))
        Assert.Empty(dlg.Opened)
        f.Close()
    End Sub

    <Fact>
    Public Sub MaintenanceShowsTheMarkerStates()
        Const Key As String = "ENCRYPTION_KEY_PLACEHOLDER"
        Dim R, S As Boolean
        Try
            ' Before any marker exists, CheckRegS1 reports R as False.
            CheckRegS1(R, S)
            Assert.False(R)
            Dim k = CreateSKey(CreateSKey(GetKey(2), "Software"), "Mnte")
            ' Writing the encrypted AxisRotYes marker under Software\Mnte makes CheckRegS1 report
            ' both flags True.
            Assert.True(SetRegistry(k, "AxsRot", New Simple3Des(Key).EncryptData("AxisRotYes")))
            CheckRegS1(R, S)
            Assert.True(R And S)
            ' With the marker changed to AxisRotNo, the maintenance window's two labels read
            ' Removed and None.
            SetRegistry(k, "AxsRot", New Simple3Des(Key).EncryptData("AxisRotNo"))
            Dim f = OpenMain("ENGLISH" & vbLf & "ON")
            Dim shown As String = ""
            Dim dlg As New Dialogs With {.OnForm = Sub(w) shown = CType(w, UserFormMente).lblS1.Text & "/" & CType(w, UserFormMente).lblS2.Text}
            dlg.Run(Sub() f.btnMente.PerformClick())
            Assert.Equal("Removed/None", shown)
            f.Close()
        Finally
            ' The subtree is removed even when an assertion fails, so later runs start without a
            ' marker; the False argument keeps an already missing subtree from throwing.
            GetKey(2).DeleteSubKeyTree("Software\Mnte", False)
        End Try
    End Sub

    <Fact>
    Public Sub NewsWindowOpensFromTheLink()
        Dim f = OpenMain("ENGLISH" & vbLf & "ON")
        ' OnLinkClicked is protected, so it is called by reflection to raise LinkClicked for the
        ' label's first link, as a user's click would.
        Dim raise = GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        raise.Invoke(f.LinkLabel1, {New LinkLabelLinkClickedEventArgs(f.LinkLabel1.Links(0))})
        ' Single also fails if the link opened more than one FormWeb.
        Dim w = Application.OpenForms.OfType(Of FormWeb).Single
        Assert.Equal("New Information", w.Text)
        w.Close()
        f.Close()
    End Sub
End Class
