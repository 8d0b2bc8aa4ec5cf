Imports System.Reflection
Imports System.Threading.Tasks

' Run with HOME set to an empty folder: Mono keeps HKCU under $HOME/.mono/registry, so the
' tests get a registry of their own.
Public Class ScreenSaverTests
    ''' <summary>
    ''' Registry path under HKCU that the tests reset and read back after driving the forms.
    ''' </summary>
    Const SettingsKey As String = "Software\Test Screen Saver"
    ''' <summary>
    ''' Opaque cyan (alpha 255, red 0, green 255, blue 255), which the tests expect as the label
    ''' colour on a first run with no stored settings.
    ''' </summary>
    ReadOnly Cyan As Color = Color.FromArgb(255, 0, 255, 255)

    ''' <summary>
    ''' Passing False skips the error when the key is already absent, so each test can start from a
    ''' first-run state in any order.
    ''' </summary>
    Shared Sub ResetSettings()
        Registry.CurrentUser.DeleteSubKeyTree(SettingsKey, False)
    End Sub

    ''' <summary>
    ''' Calls a non-public instance method such as OnTick or OnKeyDown by name, which fires the
    ''' event without a real timer or keyboard.
    ''' </summary>
    Shared Sub Raise(ByVal target As Object, ByVal onEvent As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    <Fact>
    Sub PreviewSwitchAndNoArgumentEndWithoutAWindow()
        Dim before = Application.OpenForms.Count
        For Each args In {New String() {"/p"}, New String() {}}
            ' Main runs on a worker thread with a five-second limit, so a call that blocks fails
            ' the test instead of hanging it.
            Assert.True(Task.Run(Sub() Module1.Main(args)).Wait(5000))
            Assert.Equal(before, Application.OpenForms.Count)
        Next
    End Sub

    <Fact>
    Sub ScreenSaverFirstRunShowsAPairInTheStoredColourMovesAndClosesOnAKey()
        ResetSettings()
        ' With the word-list folder removed, showing the form has to recreate standard.csv, which
        ' the lines below read.
        IO.Directory.Delete(Application.StartupPath & "/Wortschatz", True)
        Dim form As New frmscr
        form.Show()
        Assert.Equal("Arial", Registry.CurrentUser.OpenSubKey(SettingsKey).GetValue("Schriftname"))
        ' Each stored line is "word;translation", and the label shows "word - translation", e.g.
        ' "lana;Wolle" becomes "lana - Wolle".
        Dim pairs = IO.File.ReadAllLines(Application.StartupPath & "/Wortschatz/standard.csv").Select(Function(l) l.Replace(";", " - "))
        Assert.Contains(form.lblMessage.Text, pairs)
        Assert.Equal(Cyan, form.lblMessage.ForeColor)

        Dim left = form.lblMessage.Left
        Raise(form.Timer1, "OnTick", EventArgs.Empty)
        ' One tick moves the label 10 pixels left, e.g. from 200 to 190.
        Assert.Equal(left - 10, form.lblMessage.Left)

        Raise(form, "OnKeyDown", New KeyEventArgs(Keys.A))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Sub AMissingListFallsBackToTheDefaultAndEachWordComesOnceBeforeTheListIsReloaded()
        ResetSettings()
        frmscr.createRegistryEntries()
        ' Points the stored list at a missing file, so import must fall back to the default list.
        Registry.CurrentUser.OpenSubKey(SettingsKey, True).SetValue("Wortschatz", Application.StartupPath & "\Wortschatz\gone.csv")
        Dim form As New frmscr
        form.import()
        Dim all = form.GetOriginalArray().Cast(Of String).ToList()
        Assert.Contains("lana - Wolle", all)

        ' Drawing as many words as the list holds and sorting them must give back the list itself,
        ' so no word repeats within one pass.
        Dim shown = all.Select(Function(w) form.GetRandomWord()).ToList()
        shown.Sort()
        Assert.Equal(all, shown)
        form.Dispose()
    End Sub

    <Fact>
    Sub SettingsFirstRunShowsDefaultsOkStoresColourAndListCancelStoresNothing()
        ResetSettings()
        Dim second = Application.StartupPath & "\Wortschatz\zweite.csv"
        IO.File.WriteAllText(second, "uno;eins" & vbCrLf)
        Dim dialog As New frmcnfg
        dialog.Show()
        Assert.Equal(Cyan, dialog.lblVorschau.ForeColor)
        ' The colour dialog is cancelled: the preview keeps its colour.
        Dim cancel As New Timer With {.Interval = 500, .Enabled = True}
        ' The colour dialog is modal and blocks PerformClick, so this tick closes the newest open
        ' form after 500 ms.
        AddHandler cancel.Tick, Sub()
                                    cancel.Stop()
                                    Application.OpenForms.Cast(Of Form).Last().Close()
                                End Sub
        dialog.btnColor.PerformClick()
        Assert.Equal(Cyan, dialog.lblVorschau.ForeColor)
        Assert.Equal({"standard", "zweite"}, dialog.comboWortschatz.Items.Cast(Of String))
        dialog.comboWortschatz.SelectedIndex = 1
        dialog.lblVorschau.ForeColor = Color.Red
        dialog.cmdOk.PerformClick()
        Dim key = Registry.CurrentUser.OpenSubKey(SettingsKey)
        Assert.Equal(second, key.GetValue("Wortschatz"))

        dialog = New frmcnfg
        dialog.Show()
        ' Compared as ARGB values because a colour rebuilt from stored components does not equal
        ' the named Color.Red.
        Assert.Equal(Color.Red.ToArgb(), dialog.lblVorschau.ForeColor.ToArgb())
        Assert.Equal("zweite", dialog.comboWortschatz.SelectedItem)
        dialog.lblVorschau.ForeColor = Color.Blue
        dialog.cmdcancel.PerformClick()
        ' Blue has red component 0, so a stored value still at 255 shows that Cancel wrote
        ' nothing.
        Assert.Equal(255, CInt(key.GetValue("R")))
        IO.File.Delete(second)
    End Sub
End Class
