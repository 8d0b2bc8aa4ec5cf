' Shows a vocabulary entry that scrolls across the window. On load it makes sure the per-user
' registry settings and a word-list file exist, builds the label's font and color from the
' registry, and loads the list. A timer moves the label left and, each time the label leaves the
' window, swaps in a random entry not yet shown in the current round. A key press or a mouse move
' closes the form, and closing clears the system flag that loading set.
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.IO


Public Class frmscr
    ''' <summary>
    ''' Count of entries still in newArray; GetRandomWord lowers it as entries are removed, and
    ''' import resets it to the file's line count.
    ''' </summary>
    Dim zeilenuebergabe As Integer
    Dim newArray As ArrayList
    Public schrift As Font
    Public farbe As Color
    ''' <summary>
    ''' Last mouse position seen by frmscr_MouseMove; both start at 0, which the move check treats
    ''' as not yet recorded.
    ''' </summary>
    Dim x As Integer
    Dim y As Integer

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Private Sub frmscr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' read registry values

        Dim key As RegistryKey = Registry.CurrentUser
        Dim anzahl As Integer

        ' CreateSubKey opens the key or creates it empty; a key with no values means a first run,
        ' so defaults and the standard list are written before anything is read.
        key = key.CreateSubKey("Software\\Test Screen Saver")
        anzahl = key.ValueCount


        If anzahl < 1 Then
            createRegistryEntries()
        End If

        key.Close()


        Dim keyFont As RegistryKey = Registry.CurrentUser
        keyFont = keyFont.OpenSubKey("Software\\Test Screen Saver")
        Dim Bold As Object = keyFont.GetValue("Bold")
        Dim Gdicharset As Object = keyFont.GetValue("Gdicharset")
        Dim Gdiverticalfont As Object = keyFont.GetValue("Gdiverticalfont")
        Dim Height As Object = keyFont.GetValue("Height")
        Dim Italic As Object = keyFont.GetValue("Italic")
        Dim Schriftname As Object = keyFont.GetValue("Schriftname")
        Dim Size As Object = keyFont.GetValue("Size")
        Dim Strikeout As Object = keyFont.GetValue("Strikeout")
        Dim Underline As Object = keyFont.GetValue("Underline")
        Dim Unit As Object = keyFont.GetValue("Unit")
        Dim Style As Object = keyFont.GetValue("Style")

        keyFont.Close()

        Dim key2 As RegistryKey = Registry.CurrentUser
        key2 = key2.OpenSubKey("Software\\Test Screen Saver")
        Dim A As Object = key2.GetValue("A") '"255"
        Dim B As Object = key2.GetValue("B") '"255"
        Dim G As Object = key2.GetValue("G") '"255"
        Dim R As Object = key2.GetValue("R") '"0"
        Dim Farbname As Object = key2.GetValue("Farbname")
        key2.Close()
        ' The named color is replaced right after by the ARGB values, so the stored A, R, G and B
        ' numbers decide the color; the defaults give FromArgb(255, 0, 255, 255).
        If Farbname <> "" Then
            farbe = Color.FromName(Farbname)
        End If
        farbe = Color.FromArgb(CInt(A), CInt(R), CInt(G), CInt(B))
        Me.lblMessage.ForeColor = farbe
        ' The registry objects are converted late-bound for the Font constructor; the defaults
        ' give Arial 16, GraphicsUnit 3 (Point), style 0 (Regular), GDI charset 1.
        lblMessage.Font = New Font(Schriftname.ToString, Size, Style, Unit, Gdicharset, Gdiverticalfont)
        ' Must run before GetRandomWord, which draws from the list it fills.
        import()

        'Kein System-Screensaver
        Dim x As Integer
        ' Sets the system screen-saver-running flag to 1; frmscr_Closing sets it back to 0.
        SystemParametersInfo(SPI_SCREENSAVERRUNNING, 1, x, 0)  ' Funktion aufrufen


        lblMessage.Text = GetRandomWord()

    End Sub

    Private Sub frmscr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Me.Close()
    End Sub

    Private Sub frmscr_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Puts the label at the right edge of the usable width and one third down the free height;
        ' a 600-pixel client with a 30-pixel label gives Top = 570 / 3 = 190.
        lblMessage.Left = GetScaleWidth(Me)
        lblMessage.Top = ((Me.ClientSize.Height - lblMessage.Height) / 3)

    End Sub

    Private Sub frmscr_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Cursor.Show()   'Cursor wieder einblenden

        Dim x As Integer
        SystemParametersInfo(SPI_SCREENSAVERRUNNING, 0, x, 0)  ' Funktion aufrufen

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick moves the label 10 pixels left. It resets only after it has fully left the
        ' window, e.g. below -200 for a 200-pixel label, and then re-enters at the right with the
        ' next word.
        If lblMessage.Left < 0 - lblMessage.Width Then
            lblMessage.Left = GetScaleWidth(Me)
            lblMessage.Text = GetRandomWord()
        End If
        lblMessage.Left = lblMessage.Left - 10
    End Sub

    Private Sub frmscr_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Closes on a move of more than 3 pixels on either axis; while x and y are still 0, an
        ' event only records the position.
        If x > 0 And y > 0 And (Math.Abs(e.X - x) > 3 Or Math.Abs(e.Y - y) > 3) Then
            Me.Close()
        End If
        x = e.X
        y = e.Y
    End Sub

#Region "Functions:"
    Sub import()
        Dim key3 As RegistryKey = Registry.CurrentUser
        key3 = key3.OpenSubKey("Software\\Test Screen Saver")
        Dim Wortschatz As Object = key3.GetValue("Wortschatz")

        key3.Close()
        Wortschatz = Wortschatz.ToString

        ' When the configured file is missing, the default list is rewritten, in the Wortschatz
        ' folder beside the executable.
        If Not System.IO.File.Exists(Wortschatz) Then
            Wortschatz = startWortschatzErstellen()
        End If

        ' The file is read twice: sr only counts lines to size the ArrayList, and sz then reads
        ' the entries.
        Dim lines As Integer = 0
        Dim sr As StreamReader = New StreamReader(Wortschatz.ToString, System.Text.Encoding.Default)
        Dim sz As StreamReader = New StreamReader(Wortschatz.ToString, System.Text.Encoding.Default)

        Dim line As String
        Dim neueZeile As String
        Do
            sr.ReadLine()
            lines = lines + 1

        Loop Until sr.EndOfStream
        sr.Close()

        Dim newArray As New ArrayList(lines)

        Do
            line = sz.ReadLine

            ' Turns "trece;dreizehn" into "trece - dreizehn".
            neueZeile = Replace(line, ";", " - ")
            newArray.Add(neueZeile)
        Loop Until sz.EndOfStream
        sz.Close()
        ' Sorting puts the alphabetically first entry at index 0, which GetRandomWord returns only
        ' when it reloads the list.
        newArray.Sort()

        Me.zeilenuebergabe = lines

        Me.newArray = newArray

    End Sub

    Function GetOriginalArray() As ArrayList
        Return newArray
    End Function

    Function GetOriginalZeilen() As Integer
        Return zeilenuebergabe
    End Function

    ''' <summary>
    ''' Draws without repetition. While more than one entry remains, Random.Next(1, n) picks an
    ''' index from 1 to n - 1, removes that entry and lowers the count. With 10 entries, nine calls
    ''' bring the count to 1. The tenth call reloads the file, returns entry 0 and restores the full
    ''' count. A count of 0 returns an empty string.
    ''' </summary>
    Function GetRandomWord() As String
        Dim result As String = ""

        Dim deletedentry As Integer
        If zeilenuebergabe > 1 Then
            Dim generator As New System.Random
            deletedentry = generator.Next(1, zeilenuebergabe)
            result = newArray(deletedentry).ToString
            newArray.RemoveAt(deletedentry)
            zeilenuebergabe = zeilenuebergabe - 1

        Else
            If zeilenuebergabe = 1 Then
                import()
                result = newArray(0).ToString
                zeilenuebergabe = GetOriginalZeilen()
                newArray = GetOriginalArray()
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Writes one "term;translation" pair per line, using the same Encoding.Default that import
    ''' reads with, so umlauts such as in "völlig" read back unchanged. The returned path is what
    ''' createRegistryEntries stores as Wortschatz.
    ''' </summary>
    Shared Function startWortschatzErstellen() As String

        ' The folder is created if it is missing. False overwrites any existing standard.csv.
        Directory.CreateDirectory(Application.StartupPath & "\Wortschatz")
        Dim sw As New StreamWriter(Application.StartupPath & "\Wortschatz\" & "standard.csv", False, System.Text.Encoding.Default)
        sw.WriteLine("totalmente;völlig")
        sw.WriteLine("ferrocarril;Eisenbahn")
        sw.WriteLine("oferta;Angebot")
        sw.WriteLine("trece;dreizehn")
        sw.WriteLine("visita;Besuch")
        sw.WriteLine("billete;Fahrkarte")
        sw.WriteLine("explicar;erklären")
        sw.WriteLine("pegar;schlagen")
        sw.WriteLine("lana;Wolle")
        sw.WriteLine("bueno;gut")
        sw.Close()
        Dim Wortschatz As String = Application.StartupPath & "\Wortschatz\" & "standard.csv"
        Return Wortschatz
    End Function

    ''' <summary>
    ''' Writes the first-run defaults under HKEY_CURRENT_USER\Software\Test Screen Saver: font
    ''' settings, color components and name, and the path of a freshly written standard list.
    ''' frmscr_Load reads the same value names, so renaming one here needs the matching change
    ''' there.
    ''' </summary>
    Shared Sub createRegistryEntries()
        '### SET UP REGISTRY'
        Dim Wortschatz As String = startWortschatzErstellen()

        ' Basicfarbeinstellungen:
        Dim A As Integer = 255
        Dim B As Integer = 255
        Dim G As Integer = 255
        Dim R As Integer = 0
        Dim Farbname As String = "white"

        ' BASICS Font:
        Dim Bold As Boolean = False
        Dim Gdicharset As Byte = 1
        Dim Gdiverticalfont As Boolean = False
        Dim Height As Integer = 25
        Dim Italic As Boolean = False
        Dim Schriftname As String = "Arial"
        Dim Size As Integer = 16
        Dim Strikeout As Boolean = False
        Dim Underline As Boolean = False
        Dim Unit As Integer = 3
        Dim Style As Integer = 0

        Dim keyFont As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
        Dim keyFontSub As RegistryKey = keyFont.CreateSubKey("Test Screen Saver")
        keyFontSub.SetValue("Bold", Bold)
        keyFontSub.SetValue("Gdicharset", Gdicharset)
        keyFontSub.SetValue("Gdiverticalfont", Gdiverticalfont)
        keyFontSub.SetValue("Height", Height)
        keyFontSub.SetValue("Italic", Italic)
        keyFontSub.SetValue("Schriftname", Schriftname)
        keyFontSub.SetValue("Size", Size)
        keyFontSub.SetValue("Strikeout", Strikeout)
        keyFontSub.SetValue("Underline", Underline)
        keyFontSub.SetValue("Unit", Unit)
        keyFontSub.SetValue("Style", Style)
        keyFontSub.Close()
        keyFont.Close()

        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
        Dim keySub As RegistryKey = key.CreateSubKey("Test Screen Saver")

        keySub.SetValue("A", A)
        keySub.SetValue("B", B)
        keySub.SetValue("G", G)
        keySub.SetValue("R", R)
        keySub.SetValue("Farbname", Farbname)
        keySub.Close()

        ' CreateSubKey on an existing key opens it for writing, so every call here writes into the
        ' same key.
        Dim keySub2 As RegistryKey = key.CreateSubKey("Test Screen Saver")
        keySub2.SetValue("Wortschatz", Wortschatz)
        keySub2.Close()
        key.Close()
    End Sub

    ''' <summary>
    ''' OpenSubKey returns Nothing for a missing key, so Close throws and the Catch reports False.
    ''' An existing key is opened writable and closed at once.
    ''' </summary>
    Private Function IsKey(ByVal sKey As String) As Boolean

        Dim K As RegistryKey
        Try
            K = Registry.CurrentUser.OpenSubKey(sKey, True)
            K.Close()
            IsKey = True
        Catch
            IsKey = False
        End Try
    End Function

#End Region

End Class
