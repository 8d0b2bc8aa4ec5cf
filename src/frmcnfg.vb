' The form lets the user choose a font, a text colour and a vocabulary list, and saves them as
' values under HKCU\Software\Test Screen Saver. On load it reads the stored font and colour back
' into the preview label. If that key is missing, it first has frmscr.createRegistryEntries write
' it. It then fills the combo box from the .csv files in the Wortschatz folder beside the
' executable. The colour and font dialogs change only lblVorschau, so the label holds the pending
' choice until cmdOk_Click copies its properties into the public fields and the registry.
Option Explicit On

Imports System.IO
Imports Microsoft.Win32

Public Class frmcnfg

    Dim zeilenuebergabe As Integer
    Dim newArray As System.Collections.ArrayList
    Public schrift As Drawing.Font
    ''' <summary>
    ''' Set in frmcnfg_Load from the stored colour values. cmdOk_Click saves the label's colour, not
    ''' this field.
    ''' </summary>
    Public farbe As Drawing.Color
    Public bold As Boolean
    Public italic As Boolean
    Public strikeout As Boolean
    Public underline As Boolean
    Public gdiverticalfont As Boolean
    Public height As Integer
    Public gdicharset As Byte
    ''' <summary>
    ''' Filled in cmdOk_Click from the preview colour's channels and saved as registry values named
    ''' by the same letters.
    ''' </summary>
    Public a As Byte
    Public b As Byte
    Public g As Byte
    Public r As Byte
    Public schriftName As String
    Public farbName As String
    Public style As String
    Public unit As String
    Public size As Single
    ''' <summary>
    ''' Full path of the chosen .csv list. It is set by comboWortschatz_SelectedIndexChanged,
    ''' startWortschatz and startWortschatzErstellen, and saved by cmdOk_Click.
    ''' </summary>
    Public wortSchatz As String

    Public Sub New()
        MyBase.New()
        'Dieser Aufruf ist erforderlich für den Windows-Form-Designer.
        InitializeComponent()

        'Fügen Sie irgendwelchen Initialisierungscode nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click

        Me.Close()
    End Sub

    Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Every saved value is read from the preview label, so choices made in the dialogs count
        ' only if they reached the label.
        a = lblVorschau.ForeColor.A
        b = lblVorschau.ForeColor.B
        g = lblVorschau.ForeColor.G
        farbName = lblVorschau.ForeColor.Name
        r = lblVorschau.ForeColor.R

        bold = lblVorschau.Font.Bold
        gdicharset = lblVorschau.Font.GdiCharSet
        gdiverticalfont = lblVorschau.Font.GdiVerticalFont
        height = lblVorschau.Font.Height
        italic = lblVorschau.Font.Italic
        schriftName = lblVorschau.Font.Name
        size = lblVorschau.Font.Size
        strikeout = lblVorschau.Font.Strikeout
        underline = lblVorschau.Font.Underline
        ' Unit and style are saved as the integer value of the enum in text form, so frmcnfg_Load
        ' can turn them back with CType.
        unit = CStr(CInt(lblVorschau.Font.Unit))
        style = CStr(CInt(lblVorschau.Font.Style))
        Dim softwareKey As RegistryKey
        Dim schriftKey As RegistryKey

        ' The second argument opens Software for writing. CreateSubKey opens the application's key
        ' if it exists and creates it otherwise.
        softwareKey = Registry.CurrentUser.OpenSubKey("Software", True)
        schriftKey = softwareKey.CreateSubKey("Test Screen Saver")
        schriftKey.SetValue("Bold", bold)
        schriftKey.SetValue("Gdicharset", gdicharset)
        schriftKey.SetValue("Gdiverticalfont", gdiverticalfont)
        schriftKey.SetValue("Height", height)
        schriftKey.SetValue("Italic", italic)
        schriftKey.SetValue("Schriftname", schriftName)
        schriftKey.SetValue("Size", size)
        schriftKey.SetValue("Strikeout", strikeout)
        schriftKey.SetValue("Underline", underline)
        schriftKey.SetValue("Unit", unit)
        schriftKey.SetValue("Style", style)
        schriftKey.Close()
        softwareKey.Close()

        Dim key As RegistryKey
        Dim farbKey As RegistryKey
        ' Software is opened again for the colour values. They go into the same Test Screen Saver
        ' key as the font values.
        key = Registry.CurrentUser.OpenSubKey("Software", True)
        farbKey = key.CreateSubKey("Test Screen Saver")
        farbKey.SetValue("A", a)
        farbKey.SetValue("B", b)
        farbKey.SetValue("G", g)
        farbKey.SetValue("R", r)
        farbKey.SetValue("Farbname", farbName)
        farbKey.Close()

        Dim wortschatzKey As RegistryKey
        ' The vocabulary path also goes into the same key. The parent key is closed only after
        ' this child key is done with.
        wortschatzKey = key.CreateSubKey("Test Screen Saver")
        If IsDBNull(wortSchatz) Then
            wortSchatz = startWortschatzErstellen()
        End If

        wortschatzKey.SetValue("Wortschatz", wortSchatz)

        wortschatzKey.Close()
        key.Close()
        Me.Close()
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            Me.lblVorschau.ForeColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnSchrift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchrift.Click
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            Me.lblVorschau.Font = FontDialog1.Font
        End If
    End Sub

    Sub frmcnfg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim softwareKey As RegistryKey
        softwareKey = Registry.CurrentUser
        softwareKey = softwareKey.OpenSubKey("Software\\Test Screen Saver")
        ' On a first run the key does not exist yet, so the screen saver's defaults are written.
        If softwareKey Is Nothing Then
            frmscr.createRegistryEntries()
            softwareKey = Registry.CurrentUser.OpenSubKey("Software\\Test Screen Saver")
        End If
        ' Only the name, size, style, unit, charset and vertical flag feed the font below. The
        ' style value already carries bold, italic, underline and strikeout as flags.
        Dim bold = softwareKey.GetValue("Bold")
        Dim gdicharset = softwareKey.GetValue("Gdicharset")
        Dim gdiverticalfont = softwareKey.GetValue("Gdiverticalfont")
        Dim height = softwareKey.GetValue("Height")
        Dim italic = softwareKey.GetValue("Italic")
        Dim schriftName = softwareKey.GetValue("Schriftname")
        Dim size = softwareKey.GetValue("Size")
        Dim strikeout = softwareKey.GetValue("Strikeout")
        Dim underline = softwareKey.GetValue("Underline")
        Dim unit = softwareKey.GetValue("Unit")
        Dim style = softwareKey.GetValue("Style")

        softwareKey.Close()
        Dim keyFarbe As RegistryKey
        keyFarbe = Registry.CurrentUser
        keyFarbe = keyFarbe.OpenSubKey("Software\\Test Screen Saver")
        Dim a = keyFarbe.GetValue("A")
        Dim b = keyFarbe.GetValue("B")
        Dim g = keyFarbe.GetValue("G")
        Dim r = keyFarbe.GetValue("R")
        Dim farbName = keyFarbe.GetValue("Farbname")
        keyFarbe.Close()
        If farbName <> "" Then
            farbe = Drawing.Color.FromName(farbName)
        End If
        ' The colour shown always comes from the four channels, in the order alpha, red, green,
        ' blue. For example, A=255, R=0, G=0, B=255 gives opaque blue.
        farbe = Drawing.Color.FromArgb(a, r, g, b)
        Me.lblVorschau.ForeColor = farbe

        ' Style is a flag value, so a stored "3" becomes Bold plus Italic (1 + 2).
        Me.lblVorschau.Font = New System.Drawing.Font(schriftName.ToString, CSng(size), CType(style, System.Drawing.FontStyle), CType(unit, System.Drawing.GraphicsUnit), CType(gdicharset, Byte), CType(gdiverticalfont, Boolean))

        Dim softwareKey2 As RegistryKey
        softwareKey2 = Registry.CurrentUser
        softwareKey2 = softwareKey2.OpenSubKey("Software\\Test Screen Saver")
        Dim wortschatzDatei = softwareKey2.GetValue("Wortschatz")
        If IsDBNull(wortschatzDatei) Then
            wortschatzDatei = startWortschatzErstellen()
        End If
        softwareKey2.Close()

        ' A stored list that no longer exists on disk is replaced by a fresh standard.csv. Its
        ' path is then used for the selection below.
        If IO.File.Exists(wortschatzDatei) = False Then
            wortschatzDatei = startWortschatzErstellen()
        End If

        Dim pfad As String = Application.StartupPath & "\Wortschatz\"
        ' Only the trailing backslash is trimmed. The length check leaves a bare root such as
        ' "C:\" as it is, while "C:\App\Wortschatz\" becomes "C:\App\Wortschatz".
        If pfad.EndsWith("\") And pfad.Length > 3 Then
            pfad = pfad.Substring(0, pfad.Length - 1)
        End If
        Dim DI As New System.IO.DirectoryInfo(pfad)
        Dim FIS() As System.IO.FileInfo
        Dim fi As System.IO.FileInfo
        Dim worte As String
        FIS = DI.GetFiles("*.csv")

        comboWortschatz.Items.Clear()

        For Each fi In FIS
            If fi.Name.EndsWith("csv") Then
                ' The four characters of ".csv" are cut off, so "verbs.csv" is shown as "verbs".
                ' The combo handler adds the extension back.
                worte = fi.Name.Substring(0, fi.Name.Length - 4)
            Else
                worte = fi.Name
            End If

            comboWortschatz.Items.Add(worte)

        Next
        If comboWortschatz.Items.Count = 0 Then
            ' With no .csv files in the folder, startWortschatz writes standard.csv, adds
            ' "standard" as the only item and selects it.
            startWortschatz()
        Else
            ' Sorting comes before the selection, so the alphabetically first list is picked
            ' unless the stored list is in the folder. Setting SelectedIndex raises
            ' SelectedIndexChanged, which sets wortSchatz.
            comboWortschatz.Sorted = True
            comboWortschatz.SelectedIndex = 0
            For Each worte In comboWortschatz.Items
                ' The path is built the same way as in comboWortschatz_SelectedIndexChanged, so
                ' the strings match exactly only when the stored path points into this folder.
                If wortschatzDatei = Application.StartupPath & "\Wortschatz\" & worte & ".csv" Then
                    comboWortschatz.SelectedItem = worte
                End If
            Next

        End If
    End Sub

    Sub comboWortschatz_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboWortschatz.SelectedIndexChanged
        ' The item text is turned back into a full path, so the item shown and the file saved on
        ' OK stay linked by name.
        wortSchatz = Application.StartupPath & "\Wortschatz\" & comboWortschatz.SelectedItem & ".csv"

    End Sub

    Sub startWortschatz()
        Dim writer As System.IO.StreamWriter
        ' The writer overwrites any existing standard.csv. It needs the Wortschatz folder to
        ' exist, which the listing in frmcnfg_Load already required. Each line holds one word and
        ' its translation, separated by a semicolon.
        writer = New System.IO.StreamWriter(Application.StartupPath & "\Wortschatz\standard.csv")
        writer.WriteLine("totalmente;völlig")

        writer.WriteLine("ferrocarril;Eisenbahn")
        writer.WriteLine("oferta;Angebot")
        writer.WriteLine("trece;dreizehn")
        writer.WriteLine("visita;Besuch")
        writer.WriteLine("billete;Fahrkarte")
        writer.WriteLine("explicar;erklären")
        writer.WriteLine("pegar;schlagen")
        writer.WriteLine("lana;Wolle")
        writer.WriteLine("bueno;gut")


        writer.Close()

        wortSchatz = Application.StartupPath & "\Wortschatz\standard.csv"
        Me.comboWortschatz.Items.Add("standard")
        ' Setting the index raises SelectedIndexChanged, which sets wortSchatz to the same
        ' standard.csv path again.
        comboWortschatz.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Creates the Wortschatz folder if it is missing, overwrites standard.csv with its own ten
    ''' pairs and returns the file's path. Its first and seventh lines differ from those in
    ''' startWortschatz, so whichever of the two ran last decides what standard.csv holds.
    ''' </summary>
    Public Function startWortschatzErstellen() As String
        Dim writer As System.IO.StreamWriter
        Directory.CreateDirectory(Application.StartupPath & "\Wortschatz")
        writer = New System.IO.StreamWriter(Application.StartupPath & "\Wortschatz\standard.csv")
        writer.WriteLine("manzana;Apfel")

        writer.WriteLine("ferrocarril;Eisenbahn")
        writer.WriteLine("oferta;Angebot")
        writer.WriteLine("trece;dreizehn")
        writer.WriteLine("visita;Besuch")
        writer.WriteLine("billete;Fahrkarte")
        writer.WriteLine("bajo;klein, leise")
        writer.WriteLine("pegar;schlagen")
        writer.WriteLine("lana;Wolle")
        writer.WriteLine("bueno;gut")

        writer.Close()



        wortSchatz = Application.StartupPath & "\Wortschatz\standard.csv"
        Return wortSchatz
    End Function


End Class
