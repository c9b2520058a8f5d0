Imports System.Reflection
Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' Tests of the main window's start, options, settings menu and links; the constructor calls Reset
''' before each fact, since xUnit builds a new instance for every test.
''' </summary>
Public Class MainTests

    Public Sub New()
        Reset()
    End Sub

    <Fact>
    Public Sub StartShowsTheEnglishTextsAndFillsBothLists()
        ' The assertions run only when RanInProgramFolder gives False.
        If RanInProgramFolder(Me) Then Return
        Dim window As Main = StartMain()
        ' A normal start records no message box.
        Assert.Empty(Messages)
        Assert.Equal(English("sbs"), Find(Of KryptonButton)(window, "KryptonButton1").Text)
        Assert.Equal(English("oic"), Find(Of KryptonLabel)(window, "KryptonLabel1").Text)
        Assert.Equal(English("ctf"), Find(Of KryptonCheckBox)(window, "KryptonCheckBox1").Text)
        Assert.Equal(English("mno"), Find(Of KryptonHeaderGroup)(window, "KryptonHeaderGroup1").ValuesPrimary.Heading)
        Assert.Equal(English("nvr"), Find(Of KryptonLinkLabel)(window, "KryptonLinkLabel2").Text)
        ' There is no Firefox profiles folder, so its option is off.
        Assert.False(Find(Of CheckBox)(window, "KryptonCheckBox5").Enabled)
        Dim connections As KryptonComboBox = Find(Of KryptonComboBox)(window, "KryptonComboBox1")
        ' Eleven connection entries; the second is built from the translated 'upto' text and a
        ' fixed speed.
        Assert.Equal(11, connections.Items.Count)
        Assert.Equal("DSL (" & English("upto") & " 768 kbps)", connections.Items(1))
        ' With no saved choice, the connection list shows the 'cbc' text as its selection, and the
        ' usage list has four entries.
        Assert.Equal(English("cbc"), connections.SelectedItem)
        Assert.Equal(4, Find(Of KryptonComboBox)(window, "KryptonComboBox2").Items.Count)
    End Sub

    <Fact>
    Public Sub MissingLanguageFileGivesTheNoticeThenEnglish()
        If RanInProgramFolder(Me) Then Return
        ' No Klingon file exists in the Languages folder, so loading it fails; the single answer
        ' is for the resulting notice.
        Microsoft.Win32.Registry.SetValue(ToolsKey, "MzUltimateBooster_Language", "Klingon")
        Answer(DialogResult.OK)
        Dim window As Main = StartMain()
        Assert.Equal({"An error has occurred, while loading the language file. The default language file (English) will be loaded."}, Messages)
        Assert.Equal(English("sbs"), Find(Of KryptonButton)(window, "KryptonButton1").Text)
        ' The fallback is stored in the window's Language, not only applied to the texts.
        Assert.Equal("English", window.Language)
    End Sub

    <Fact>
    Public Sub OptOkShowsTheLoadOkMessageAndCloses()
        ' With -optok the window shows its load message and closes while loading, so it is never
        ' made visible and ends disposed.
        If RanInProgramFolder(Me, "-optok") Then Return
        Answer(DialogResult.OK)
        Dim window As Main = StartMain()
        Assert.Equal({English("loadok")}, Messages)
        Assert.False(window.Visible)
        Assert.True(window.IsDisposed)
    End Sub

    <Fact>
    Public Sub OptionsWrittenOnClosingComeBackAtTheNextStart()
        If RanInProgramFolder(Me) Then Return
        ' Creating the profiles folder enables the fifth option, so it can be checked and saved
        ' like the others.
        Directory.CreateDirectory(Environment.GetEnvironmentVariable("APPDATA") & "/Mozilla/Firefox/Profiles")
        Dim window As Main = StartMain()
        Dim boxes As String() = {"KryptonCheckBox1", "KryptonCheckBox2", "KryptonCheckBox3", "KryptonCheckBox4", "KryptonCheckBox5"}
        For Each box As String In boxes
            Assert.False(Find(Of CheckBox)(window, box).Checked)
        Next
        ' An alternating pattern and non-default list positions make any value that is not saved
        ' or restored show up as a mismatch.
        For Each box As String In {"KryptonCheckBox1", "KryptonCheckBox3", "KryptonCheckBox5"}
            Find(Of CheckBox)(window, box).Checked = True
        Next
        Find(Of ComboBox)(window, "KryptonComboBox1").SelectedIndex = 4
        Find(Of ComboBox)(window, "KryptonComboBox2").SelectedIndex = 1
        ' Closing writes the options; the second StartMain must read them back.
        window.Close()
        window = StartMain()
        Assert.Equal({True, False, True, False, True}, boxes.Select(Function(box) Find(Of CheckBox)(window, box).Checked))
        Assert.Equal(4, Find(Of ComboBox)(window, "KryptonComboBox1").SelectedIndex)
        Assert.Equal(1, Find(Of ComboBox)(window, "KryptonComboBox2").SelectedIndex)
    End Sub

    <Fact>
    Public Sub TheNewestReportIsShownAndTheReportsAreListed()
        If RanInProgramFolder(Me) Then Return
        Directory.CreateDirectory(Application.StartupPath & "/Reports")
        ' The names are day-month-year, so as text the newest sorts first and the oldest last;
        ' picking the last name would show the oldest report, and the link must show the newest by
        ' date in slash form.
        For Each report As String In {"15-12-2026", "01-01-2027", "30-11-2026"}
            File.WriteAllText(Application.StartupPath & "/Reports/" & report & ".txt", "")
        Next
        Dim window As Main = StartMain()
        Assert.Equal("01/01/2027", Find(Of KryptonLinkLabel)(window, "KryptonLinkLabel2").Text)
        Dim reports As ToolStripMenuItem = Member(Of ToolStripMenuItem)(window, "ReportsToolStripMenuItem")
        OpenSettings(window).Close()
        ' Sorting before comparing leaves the menu's own order untested; only the set of report
        ' names counts.
        Assert.Equal({"01-01-2027", "15-12-2026", "30-11-2026"}, Items(reports).OrderBy(Function(name) name))
    End Sub

    <Fact>
    Public Sub TheLanguageMenuListsTheLanguagesAndAClickTranslatesTheWindow()
        If RanInProgramFolder(Me) Then Return
        Dim german As String = Application.StartupPath & "/Languages/Deutsch.xml"
        Dim other As String = Application.StartupPath & "/Languages/Other.xml"
        Try
            ' The German file is the English one with the button's text swapped, so after the
            ' click below the button must show exactly that text.
            File.WriteAllText(german, File.ReadAllText(Application.StartupPath & "/Languages/English.xml").Replace(">Start Boost<", ">Optimieren<"))
            ' Other.xml has no section beyond MzRegistryBackup, and the menu must leave it out.
            File.WriteAllText(other, "<MzUltimateTools><MzRegistryBackup /></MzUltimateTools>")
            Dim window As Main = StartMain()
            Dim languages As ToolStripMenuItem = Member(Of ToolStripMenuItem)(window, "LanguageToolStripMenuItem")
            OpenSettings(window).Close()
            ' The current language carries a trailing " *".
            Assert.Equal({"Deutsch", "English *"}, Items(languages).OrderBy(Function(name) name))
            Choose(languages, "Deutsch")
            Assert.Equal("Optimieren", Find(Of KryptonButton)(window, "KryptonButton1").Text)
            Assert.Equal("Deutsch", Microsoft.Win32.Registry.GetValue(ToolsKey, "MzUltimateBooster_Language", ""))
            ' Choosing a language saves it for this program and for MzRegistryBackup alike.
            Assert.Equal("Deutsch", Microsoft.Win32.Registry.GetValue(ToolsKey, "MzRegistryBackup_Language", ""))
        Finally
            ' Removed even when an assertion fails, so later tests see only English.xml.
            File.Delete(german)
            File.Delete(other)
        End Try
    End Sub

    <Fact>
    Public Sub TheThemeMenuAppliesSavesAndTicksThePalette()
        If RanInProgramFolder(Me) Then Return
        ' The palette mode is Shared in the Krypton stub, so the start must set it from this
        ' registry value for the next assertion to hold.
        Microsoft.Win32.Registry.SetValue(ToolsKey, "MzUltimateBooster_Theme", "Professional - System")
        Dim window As Main = StartMain()
        Dim manager As KryptonManager = Member(Of KryptonManager)(window, "KryptonManager1")
        Assert.Equal(PaletteModeManager.ProfessionalSystem, manager.GlobalPaletteMode)
        Dim themes As ToolStripMenuItem = Member(Of ToolStripMenuItem)(window, "ThemeToolStripMenuItem")
        OpenSettings(window).Close()
        ' The current theme is marked with " *"; after the choice, exactly one theme carries the
        ' mark.
        Assert.Contains("Professional - System *", Items(themes))
        Choose(themes, "Sparkle - Orange")
        Assert.Equal(PaletteModeManager.SparkleOrange, manager.GlobalPaletteMode)
        Assert.Equal("Sparkle - Orange", Microsoft.Win32.Registry.GetValue(ToolsKey, "MzUltimateBooster_Theme", ""))
        OpenSettings(window).Close()
        Assert.Equal({"Sparkle - Orange *"}, Items(themes).Where(Function(name) name.EndsWith("*")))
    End Sub

    <Fact>
    Public Sub AboutOpensFromTheLinkAndTheMenuAndExitCloses()
        If RanInProgramFolder(Me) Then Return
        Dim window As Main = StartMain()
        ' Two OK answers, one for each opening of About; each opening adds "About" to Messages.
        Answer(DialogResult.OK, DialogResult.OK)
        Dim link As KryptonLinkLabel = Find(Of KryptonLinkLabel)(window, "KryptonLinkLabel1")
        ' LinkLabel has no public way to raise LinkClicked, so the protected OnLinkClicked is
        ' called by reflection with the label's first link.
        link.GetType().GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        OpenSettings(window)
        Member(Of ToolStripMenuItem)(window, "AboutToolStripMenuItem").PerformClick()
        Assert.Equal({"About", "About"}, Messages)
        OpenSettings(window)
        Member(Of ToolStripMenuItem)(window, "ExitToolStripMenuItem").PerformClick()
        ' Pumping messages lets the pending close run before IsDisposed is checked.
        Application.DoEvents()
        Assert.True(window.IsDisposed)
    End Sub

    <Fact>
    Public Sub BackupRestoreAndCheckForUpdatesStartTheOtherPrograms()
        If RanInProgramFolder(Me) Then Return
        Dim window As Main = StartMain()
        Find(Of KryptonButton)(window, "KryptonButton2").PerformClick()
        Assert.Equal({"MzRegistryBackup "}, StandInsLog(1))
        OpenSettings(window).Close()
        ' StandInsLog(2) expects two lines; index 1 is the updater's, after the backup program's
        ' line from the button.
        Member(Of ToolStripMenuItem)(window, "CheckForUpdatesToolStripMenuItem").PerformClick()
        ' The updater is waited for, and gets the running program's name and version.
        Assert.Equal("MzUltimateToolsUpdater -" & Application.ProductName & " -" & Application.ProductVersion & " -English", StandInsLog(2)(1))
    End Sub

End Class
