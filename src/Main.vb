' Main window of the program. It loads its interface text from an XML language file, restores
' option settings from the current user's registry, applies a saved Krypton palette, and lists
' dated text reports from a Reports folder beside the program. Me_Load fixes the order of these
' steps. Load_Translation fills the combo boxes and the shared string arrays, then Load_Options
' picks saved indexes in those lists, and Load_Latest_Report uses a translated string when no
' report exists. Settings are written back only in Me_Closing. The settings context menu rebuilds
' its language, theme and report lists each time it opens, and the start button hands work to
' OptDlg after the user confirms.
Imports System.IO
Imports System.Xml
Imports ComponentFactory.Krypton.Toolkit
Public Class Main

    ''' <summary>
    ''' Name of the current language file without .xml. It is also passed to the updater and
    ''' compared with the language menu items to place the check mark.
    ''' </summary>
    Public Language As String

    ''' <summary>
    ''' Shared by Load_Translation and the language scan in ContextMenuStrip2_Opening. Each Load
    ''' replaces the content, so neither method can rely on what the other one loaded.
    ''' </summary>
    Dim xmlDoc As New XmlDocument

    ''' <summary>
    ''' Full path of the newest report found by Load_Latest_Report. While it stays empty, a click on
    ''' the link does nothing.
    ''' </summary>
    Dim last_report As String

    ' Set by Load_Options: a window closed before it (a second copy, no language file) saves nothing.
    Dim options_loaded As Boolean

    Private Sub Me_Load() Handles MyBase.Load

        ' Allows the system to temporarily raise the priority of this process's threads.
        System.Diagnostics.Process.GetCurrentProcess.PriorityBoostEnabled = True

        ' The count includes this process, so a value above one means another process with the
        ' same name is already running.
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            Me.Close()
            Exit Sub
        End If

        ' GetValue returns the default only when the value is missing. When the key itself does
        ' not exist it returns Nothing, and the next line turns that into English.
        Language = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools", "MzUltimateBooster_Language", "English")
        If Language = "" Or Language = Nothing Then Language = "English"
        ' The order matters. Translation fills the combo lists and states(6) before Load_Options
        ' selects indexes and Load_Latest_Report may show states(6). Load_Translation already
        ' calls Load_Options for each matching node, so the call below runs it again.
        Load_Translation()

        Load_Options()
        Load_Latest_Report()
        Load_Theme()

        ' With the single argument -optok, the window is hidden, only the translated
        ' load_values(1) message is shown, and the form closes. Options are already loaded at this
        ' point, so the closing handler writes the just-loaded values back.
        If Command() = "-optok" Then
            Me.Hide()
            KryptonMessageBox.Show(load_values(1), "Gartalin Ultimate Booster", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If

        ' When this folder under APPDATA is missing, the checkbox is disabled and unchecked after
        ' Load_Options has set it. Me_Closing then stores 0 for MF even if 1 was saved.
        If My.Computer.FileSystem.DirectoryExists(System.Environment.GetEnvironmentVariable("APPDATA") & "\Mozilla\Firefox\Profiles") = False Then
            KryptonCheckBox5.Enabled = False
            KryptonCheckBox5.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Translated strings kept in public arrays and filled by Load_Translation from index 1 upward.
    ''' Index 0 is never set here, and some arrays keep spare slots; for example, wint is filled
    ''' from 1 to 33 of its 0 to 35.
    ''' </summary>
    Public load_values(10) As String
    Public dlgs(5) As String
    Public dtct(25) As String
    Public states(6) As String
    Public cput(10) As String
    Public kernelt(15) As String
    Public startw(10) As String
    Public shutd(10) As String
    Public wint(35) As String
    Public irnt(20) As String
    Public servt(5) As String
    Public misct(15) As String
    Public int7(5) As String

    ''' <summary>
    ''' Reads each saved setting from the current user's registry and applies it to the controls. It
    ''' must run after Load_Translation has filled the combo boxes, because it selects items by
    ''' index. A missing value reads as the default 0.
    ''' </summary>
    Private Sub Load_Options()
        ' Set before anything can fail, so even a partial load lets Me_Closing write the settings.
        options_loaded = True
        Try
            Dim data As String


            ' temps

            data = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Temp", "0")

            ' Me_Closing writes these values as DWords, so GetValue returns an Integer that
            ' becomes "1" or "0" in data. Any value other than "1" unchecks the box.
            If data = "1" Then
                KryptonCheckBox1.Checked = True
            Else
                KryptonCheckBox1.Checked = False
            End If

            ' boot

            data = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Boot", "0")

            If data = "1" Then
                KryptonCheckBox2.Checked = True
            Else
                KryptonCheckBox2.Checked = False
            End If

            ' registry defrag

            data = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Registry", "0")

            If data = "1" Then
                KryptonCheckBox3.Checked = True
            Else
                KryptonCheckBox3.Checked = False
            End If

            ' mozilla firefox

            data = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "MF", "0")

            If data = "1" Then
                KryptonCheckBox5.Checked = True
            Else
                KryptonCheckBox5.Checked = False
            End If

            ' auto restore

            data = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Auto_RB", "0")

            If data = "1" Then
                KryptonCheckBox4.Checked = True
            Else
                KryptonCheckBox4.Checked = False
            End If

            ' internet optimizater 

            data = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Internet", "0")

            ' A stored 0 and a missing value are treated alike and select index 10, the last of
            ' the 11 internet items, so a stored index 0 comes back as 10 on the next load.
            ' Non-numeric data makes CInt throw, and an index above 10 makes SelectedIndex throw.
            ' Either one ends the method in the Catch and leaves the services combo box unset.
            If data = "0" Or data = "" Then
                KryptonComboBox1.SelectedIndex = 10
            Else
                KryptonComboBox1.SelectedIndex = CInt(data)
            End If

            ' services optimizer

            data = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Services", "0")

            If data = "0" Or data = "" Then
                ' Index 3 is the last of the four services items. Its text is load_values(7), the
                ' same text as internet item 10.
                KryptonComboBox2.SelectedIndex = 3
            Else
                KryptonComboBox2.SelectedIndex = CInt(data)
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Handles the start button. Both combo boxes need a selection, and the translated misct(14)
    ''' question must be answered OK before OptDlg opens modally.
    ''' </summary>
    Private Sub Start_Boost() Handles KryptonButton1.Click

        ' With nothing selected, SelectedItem is Nothing, which VB compares as equal to an empty
        ' string. The method then stops and gives focus to the empty list.
        If KryptonComboBox1.SelectedItem = "" Then
            KryptonComboBox1.Focus()
            Exit Sub
        End If

        If KryptonComboBox2.SelectedItem = "" Then
            KryptonComboBox2.Focus()
            Exit Sub
        End If

        If KryptonMessageBox.Show(misct(14), "Gartalin Ultimate Booster", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            OptDlg.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Writes each setting back to the registry as a DWord. These values are saved nowhere else, so
    ''' changes made in a session persist only through this closing path.
    ''' </summary>
    Private Sub Me_Closing() Handles MyBase.FormClosing

        If Not options_loaded Then Exit Sub

        ' _temps

        If KryptonCheckBox1.Checked Then
            ' The string "1" or "0" is converted to a number for the DWord kind, and Load_Options
            ' compares the value it reads back as text.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Temp", "1", Microsoft.Win32.RegistryValueKind.DWord)
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Temp", "0", Microsoft.Win32.RegistryValueKind.DWord)
        End If

        ' BStage

        If KryptonCheckBox2.Checked Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Boot", "1", Microsoft.Win32.RegistryValueKind.DWord)
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Boot", "0", Microsoft.Win32.RegistryValueKind.DWord)
        End If

        ' Registry

        If KryptonCheckBox3.Checked Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Registry", "1", Microsoft.Win32.RegistryValueKind.DWord)
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Registry", "0", Microsoft.Win32.RegistryValueKind.DWord)
        End If

        ' Mozilla Firefox

        If KryptonCheckBox5.Checked Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "MF", "1", Microsoft.Win32.RegistryValueKind.DWord)
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "MF", "0", Microsoft.Win32.RegistryValueKind.DWord)
        End If

        ' Auto Restore Backup

        If KryptonCheckBox4.Checked Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Auto_RB", "1", Microsoft.Win32.RegistryValueKind.DWord)
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Auto_RB", "0", Microsoft.Win32.RegistryValueKind.DWord)
        End If

        ' Internet

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Internet", KryptonComboBox1.SelectedIndex, Microsoft.Win32.RegistryValueKind.DWord)

        ' sevices

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools\MzUltimateBooster", "Services", KryptonComboBox2.SelectedIndex, Microsoft.Win32.RegistryValueKind.DWord)


    End Sub

    ''' <summary>
    ''' Finds the newest report file in the Reports folder beside the program and shows its date on
    ''' the link label, or the translated states(6) text when no report is found. If the folder is
    ''' missing, GetFiles throws and the Catch leaves latest_file empty.
    ''' </summary>
    Private Sub Load_Latest_Report()
        Dim latest As Integer = 0
        Dim latest_file As String = ""
        Try
            ' Only top-level .txt files are scanned. The order GetFiles returns them in does not
            ' matter, because the largest date value wins.
            For Each file As String In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\Reports", Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.txt")
                ' The dd-MM-yyyy name is compared as the number yyyyMMdd; for example
                ' "15-12-2026.txt" becomes 20261215. The largest value wins. A name that is not
                ' such a date throws, and the Catch ends the scan with whatever was found so far.
                Dim file_date As String = Date.ParseExact(My.Computer.FileSystem.GetFileInfo(file).Name.Replace(".txt", ""), "dd-MM-yyyy", Nothing).ToString("yyyyMMdd")
                ' file_date is a String and latest is an Integer, so VB compares them as numbers.
                ' The first dated file always replaces the starting 0.
                If file_date > latest Then
                    latest_file = file
                    latest = file_date
                End If
            Next
        Catch : End Try
        If latest_file <> "" Then
            ' The label shows the file name with dashes turned into slashes and the extension
            ' removed, keeping the day, month, year order.
            KryptonLinkLabel2.Text = My.Computer.FileSystem.GetFileInfo(latest_file).Name.Replace("-", "/").Replace(".txt", "")
            last_report = latest_file
        Else
            ' This relies on Load_Translation having run first; otherwise states(6) is still
            ' Nothing.
            KryptonLinkLabel2.Text = states(6)
        End If
    End Sub

    ''' <summary>
    ''' Opens the newest report with whatever program the shell associates with .txt files.
    ''' </summary>
    Private Sub KryptonLinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonLinkLabel2.LinkClicked
        If last_report <> "" Then
            Process.Start(last_report)
        End If
    End Sub

    ''' <summary>
    ''' Maps the saved theme name to a Krypton palette. The names must match the theme menu item
    ''' texts exactly, because Change_Theme stores that text. Any other value, including a missing
    ''' one, falls back to Office 2010 Blue, the same as the default.
    ''' </summary>
    Private Sub Load_Theme()
        Dim data As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools", "MzUltimateBooster_Theme", "Office 2010 - Blue")
        If data = "Office 2007 - Blue" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        ElseIf data = "Office 2007 - Silver" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Silver
        ElseIf data = "Office 2007 - Black" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Black
        ElseIf data = "Office 2010 - Blue" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Blue
        ElseIf data = "Office 2010 - Silver" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Silver
        ElseIf data = "Office 2010 - Black" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Black
        ElseIf data = "Sparkle - Blue" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparkleBlue
        ElseIf data = "Sparkle - Orange" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparkleOrange
        ElseIf data = "Sparkle - Purple" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparklePurple
        ElseIf data = "Professional - Office 2003" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalOffice2003
        ElseIf data = "Professional - System" Then
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalSystem
        Else
            KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Blue
        End If
    End Sub

    ''' <summary>
    ''' Clears all eleven theme menu checks, then checks the item whose palette equals the current
    ''' GlobalPaletteMode, so at most one item is marked.
    ''' </summary>
    Private Sub Check_Theme()
        Office2010BlueToolStripMenuItem.Checked = False
        Office2010BlackToolStripMenuItem.Checked = False
        Office2010SilverToolStripMenuItem.Checked = False
        Office2007BlueToolStripMenuItem.Checked = False
        Office2007BlackToolStripMenuItem.Checked = False
        Office2007SilverToolStripMenuItem.Checked = False
        SparkleToolStripMenuItem.Checked = False
        SparkleOrangeToolStripMenuItem.Checked = False
        SparklePurpleToolStripMenuItem.Checked = False
        Office2003ToolStripMenuItem.Checked = False
        ProfessionalSystemToolStripMenuItem.Checked = False
        If KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Blue Then
            Office2010BlueToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Black Then
            Office2010BlackToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Silver Then
            Office2010SilverToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue Then
            Office2007BlueToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Black Then
            Office2007BlackToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Silver Then
            Office2007SilverToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparkleBlue Then
            SparkleToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparkleOrange Then
            SparkleOrangeToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparklePurple Then
            SparklePurpleToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalOffice2003 Then
            Office2003ToolStripMenuItem.Checked = True
        ElseIf KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalSystem Then
            ProfessionalSystemToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        About.ShowDialog()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the clicked item's text as the theme name and reapplies the theme at once. The menu
    ''' text itself is the key that Load_Theme matches.
    ''' </summary>
    Private Sub Change_Theme(ByVal sender As System.Windows.Forms.ToolStripMenuItem, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ThemeToolStripMenuItem.DropDownItemClicked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools", "MzUltimateBooster_Theme", e.ClickedItem.Text)
        Load_Theme()
    End Sub

    ''' <summary>
    ''' Report menu items hold file names without .txt, so adding the extension back rebuilds the
    ''' path. A failed start, such as for a file deleted since the menu opened, is ignored.
    ''' </summary>
    Private Sub Open_Report(ByVal sender As System.Windows.Forms.ToolStripMenuItem, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ReportsToolStripMenuItem.DropDownItemClicked
        Try
            Process.Start(Application.StartupPath & "\Reports\" & e.ClickedItem.Text & ".txt")
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the language, theme and report submenus each time the settings menu opens. Each
    ''' part has its own Try, so a failure in one still lets the others fill.
    ''' </summary>
    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        Me.LanguageToolStripMenuItem.DropDownItems.Clear()
        Try
            ' A file is listed only if it contains exactly one MzUltimateTools/MzUltimateBooster
            ' node. A file that fails to load ends the scan, so files after it in the listing are
            ' left out.
            For Each file As String In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\Languages", FileIO.SearchOption.SearchTopLevelOnly, "*.xml")
                xmlDoc.Load(file)
                If xmlDoc.SelectNodes("MzUltimateTools/MzUltimateBooster").Count = 1 Then Me.LanguageToolStripMenuItem.DropDownItems.Add(My.Computer.FileSystem.GetFileInfo(file).Name.Replace(".xml", ""))
            Next
        Catch
        End Try
        ' Marks the theme that is currently applied.
        Try : Check_Theme() : Catch : End Try
        Try
            ' Checks the entry whose text equals Language. The list was rebuilt above, so old
            ' check marks never carry over.
            For Each c As ToolStripMenuItem In LanguageToolStripMenuItem.DropDownItems
                If c.Text = Language Then
                    c.Checked = True
                    Exit For
                End If
            Next
        Catch : End Try
        Try
            ReportsToolStripMenuItem.DropDownItems.Clear()
            Dim path As String = Application.StartupPath & "\Reports"
            ' Creating the folder keeps GetFiles from throwing, and an empty folder gives an empty
            ' submenu.
            If My.Computer.FileSystem.DirectoryExists(path) = False Then My.Computer.FileSystem.CreateDirectory(path)
            For Each file As String In My.Computer.FileSystem.GetFiles(path, FileIO.SearchOption.SearchTopLevelOnly, "*.txt")
                ReportsToolStripMenuItem.DropDownItems.Add(My.Computer.FileSystem.GetFileInfo(file).Name.Replace(".txt", ""))
            Next
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Saves the chosen language under two registry values and reloads all texts. Load_Translation
    ''' ends by calling Load_Options, which resets the checkboxes and combo boxes from the registry.
    ''' Settings are saved only on close, so choices changed earlier in this session are replaced by
    ''' the saved ones.
    ''' </summary>
    Private Sub LanguageToolStripMenuItem_Click(ByVal sender As System.Windows.Forms.ToolStripMenuItem, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles LanguageToolStripMenuItem.DropDownItemClicked
        Language = e.ClickedItem.Text
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools", "MzUltimateBooster_Language", e.ClickedItem.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools", "MzRegistryBackup_Language", e.ClickedItem.Text)
        Load_Translation()

    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        ' Runs the updater beside the program with the product name, version and language, each
        ' after a dash, in a hidden window. Wait set to True blocks this form until the updater
        ' exits.
        Shell(IO.Path.Combine(Application.StartupPath, "MzUltimateToolsUpdater.exe") & " -" & Application.ProductName & " -" & Application.ProductVersion & " -" & Language, AppWinStyle.Hide, True)
    End Sub

    Private Sub KryptonButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton3.Click
        ' Opens the settings menu at the button's top-left corner. ContextMenuStrip2_Opening fills
        ' the menu first.
        ContextMenuStrip2.Show(Me.KryptonButton3, 0, 0)
    End Sub

    ''' <summary>
    ''' Reads Languages\&lt;Language&gt;.xml and copies each translated element into the controls,
    ''' OptDlg and the public string arrays, then calls Load_Options. The counter i allows two
    ''' attempts. A failure with i at 0 shows a notice, switches to English and retries. A second
    ''' failure raises i to 2, and the next pass shows the fatal message and closes the form. A file
    ''' without the expected node loads without error and changes nothing.
    ''' </summary>
    Private Sub Load_Translation()
        Dim i As Integer = 0
        Do
            Try

                If i = 2 Then
                    ' Reached on the third pass, after both the chosen file and English have
                    ' failed.
                    KryptonMessageBox.Show("Fatal error while loading language file (" & Language & ")", "Gartalin Ultimate Booster", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Do
                End If

                ' Guards against an empty or unset Language from any caller, not only from
                ' Me_Load.
                If Language = "" Or Language Is Nothing Then Language = "English"

                Dim path As String = Application.StartupPath & "\Languages\" & Language & ".xml"

                xmlDoc.Load(path)

                ' Each element is read with x.Item(name). A missing element gives Nothing, and
                ' reading its InnerText then throws, which sends the whole load to the Catch and
                ' leaves the texts set so far in place.
                For Each x As XmlNode In xmlDoc.SelectNodes("MzUltimateTools/MzUltimateBooster")

                    ' The lists are cleared before refilling so that a reload after a language
                    ' change does not duplicate entries.
                    KryptonComboBox1.Items.Clear()
                    KryptonComboBox2.Items.Clear()

                    ' The same about element also labels AboutToolStripMenuItem further down.
                    KryptonLinkLabel1.Text = x.Item("about").InnerText
                    KryptonHeaderGroup1.ValuesPrimary.Heading = x.Item("mno").InnerText
                    KryptonLabel1.Text = x.Item("oic").InnerText
                    KryptonLabel2.Text = x.Item("ocu").InnerText
                    KryptonLabel4.Text = x.Item("lom").InnerText
                    states(6) = x.Item("nvr").InnerText
                    ' This is the message Me_Load shows on its own when the program starts with
                    ' -optok.
                    load_values(1) = x.Item("loadok").InnerText

                    KryptonHeaderGroup2.ValuesPrimary.Heading = x.Item("ado").InnerText
                    KryptonCheckBox1.Text = x.Item("ctf").InnerText
                    KryptonCheckBox2.Text = x.Item("owb").InnerText
                    KryptonCheckBox3.Text = x.Item("dcr").InnerText
                    KryptonCheckBox5.Text = x.Item("sum").InnerText
                    KryptonCheckBox4.Text = x.Item("acb").InnerText

                    KryptonButton3.Text = x.Item("sets").InnerText
                    KryptonButton2.Text = x.Item("brs").InnerText
                    KryptonButton1.Text = x.Item("sbs").InnerText

                    load_values(2) = x.Item("upto").InnerText
                    load_values(3) = x.Item("for").InnerText
                    load_values(10) = x.Item("more").InnerText

                    load_values(4) = x.Item("cb1a").InnerText
                    load_values(5) = x.Item("cb1b").InnerText
                    load_values(6) = x.Item("cb1c").InnerText
                    load_values(7) = x.Item("cbc").InnerText
                    load_values(8) = x.Item("isdn").InnerText
                    load_values(9) = x.Item("wrls").InnerText

                    ' Usage and internet items
                    KryptonComboBox2.Items.Add(load_values(4))
                    ' Together with the add above, this fills the services list: load_values(4) to
                    ' (7) become indexes 0 to 3, the positions Load_Options restores from the
                    ' Services value.
                    KryptonComboBox2.Items.Add(load_values(5))
                    KryptonComboBox2.Items.Add(load_values(6))
                    KryptonComboBox2.Items.Add(load_values(7))

                    ' The internet list has eleven entries, indexes 0 to 10. The DSL speeds are
                    ' joined with translated prefixes; for example, load_values(2) plus 768 kbps
                    ' forms index 1, and index 7 uses load_values(10) with 8 Mbps. Index 10, the
                    ' default, is load_values(7).
                    KryptonComboBox1.Items.Add(load_values(8) & ", ISDN")
                    KryptonComboBox1.Items.Add("DSL (" & load_values(2) & " 768 kbps)")
                    KryptonComboBox1.Items.Add("DSL (" & load_values(2) & " 1 Mbps)")
                    KryptonComboBox1.Items.Add("DSL (" & load_values(2) & " 2 Mbps)")
                    KryptonComboBox1.Items.Add("DSL (" & load_values(2) & " 4 Mbps)")
                    KryptonComboBox1.Items.Add("DSL (" & load_values(2) & " 6 Mbps)")
                    KryptonComboBox1.Items.Add("DSL (" & load_values(2) & " 8 Mbps)")
                    KryptonComboBox1.Items.Add("DSL (" & load_values(10) & " 8 Mbps)")
                    KryptonComboBox1.Items.Add(load_values(9))
                    KryptonComboBox1.Items.Add("LAN")
                    KryptonComboBox1.Items.Add(load_values(7))

                    'dlg
                    OptDlg.KryptonLabel1.Text = x.Item("cpg").InnerText
                    ' OptDlg is used through its default instance, so the texts set here appear
                    ' when Start_Boost shows it.
                    OptDlg.KryptonLabel2.Text = x.Item("totp").InnerText
                    OptDlg.Text = x.Item("pwop").InnerText
                    OptDlg.KryptonHeaderGroup1.ValuesPrimary.Heading = x.Item("optd").InnerText

                    dlgs(1) = x.Item("orest").InnerText
                    dlgs(2) = x.Item("priv").InnerText

                    'disk info
                    dtct(1) = x.Item("dws").InnerText
                    dtct(2) = x.Item("dps").InnerText
                    dtct(3) = x.Item("dgc").InnerText
                    dtct(4) = x.Item("dmi").InnerText
                    dtct(5) = x.Item("dds").InnerText

                    dtct(6) = x.Item("dt1").InnerText
                    dtct(7) = x.Item("dt2").InnerText
                    dtct(8) = x.Item("dt3").InnerText
                    dtct(9) = x.Item("dt4").InnerText
                    dtct(10) = x.Item("dt5").InnerText

                    dtct(11) = x.Item("cpun").InnerText
                    dtct(12) = x.Item("cpua").InnerText
                    dtct(13) = x.Item("cpus").InnerText
                    dtct(14) = x.Item("cpuc").InnerText
                    dtct(15) = x.Item("l2c").InnerText
                    dtct(16) = x.Item("l3c").InnerText

                    dtct(17) = x.Item("gcn").InnerText
                    dtct(18) = x.Item("gcd").InnerText
                    dtct(19) = x.Item("tram").InnerText
                    dtct(20) = x.Item("aram").InnerText
                    dtct(21) = x.Item("tvm").InnerText
                    dtct(22) = x.Item("avm").InnerText

                    dtct(23) = x.Item("size").InnerText
                    dtct(24) = x.Item("free").InnerText
                    dtct(25) = x.Item("frmt").InnerText

                    'states
                    states(1) = x.Item("auto").InnerText
                    states(2) = x.Item("enbd").InnerText
                    states(3) = x.Item("dsbd").InnerText
                    states(4) = x.Item("done").InnerText
                    states(5) = x.Item("opzd").InnerText

                    'cputweaks
                    cput(1) = x.Item("opp").InnerText
                    cput(2) = x.Item("ct1").InnerText
                    cput(3) = x.Item("ct2").InnerText
                    cput(4) = x.Item("ct3").InnerText
                    cput(5) = x.Item("ct4").InnerText
                    cput(6) = x.Item("ct5").InnerText
                    cput(7) = x.Item("ct6").InnerText
                    cput(8) = x.Item("ct7").InnerText

                    'kernel
                    kernelt(1) = x.Item("krnt1").InnerText
                    kernelt(2) = x.Item("krnt2").InnerText
                    kernelt(3) = x.Item("krnt3").InnerText
                    kernelt(4) = x.Item("krnt4").InnerText
                    kernelt(5) = x.Item("krnt5").InnerText
                    kernelt(6) = x.Item("krnt6").InnerText
                    kernelt(7) = x.Item("krnt7").InnerText
                    kernelt(8) = x.Item("krnt8").InnerText
                    kernelt(9) = x.Item("krnt9").InnerText
                    kernelt(10) = x.Item("krnt10").InnerText
                    kernelt(11) = x.Item("krnt11").InnerText

                    'startup 
                    startw(1) = x.Item("strt1").InnerText
                    startw(2) = x.Item("strt2").InnerText
                    startw(3) = x.Item("strt3").InnerText
                    startw(4) = x.Item("strt4").InnerText
                    startw(5) = x.Item("strt5").InnerText
                    startw(6) = x.Item("strt6").InnerText

                    ' shut down
                    shutd(1) = x.Item("asdt1").InnerText
                    shutd(2) = x.Item("asdt2").InnerText
                    shutd(3) = x.Item("asdt3").InnerText
                    shutd(4) = x.Item("asdt4").InnerText
                    shutd(5) = x.Item("asdt5").InnerText
                    shutd(6) = x.Item("asdt6").InnerText

                    'windows
                    wint(1) = x.Item("wint1").InnerText
                    wint(2) = x.Item("wint2").InnerText
                    wint(3) = x.Item("wint3").InnerText
                    wint(4) = x.Item("wint4").InnerText
                    wint(5) = x.Item("wint5").InnerText
                    wint(6) = x.Item("wint6").InnerText
                    wint(7) = x.Item("wint7").InnerText
                    wint(8) = x.Item("wint8").InnerText
                    wint(9) = x.Item("wint9").InnerText
                    wint(10) = x.Item("wint10").InnerText
                    wint(11) = x.Item("wint11").InnerText
                    wint(12) = x.Item("wint12").InnerText
                    wint(13) = x.Item("wint13").InnerText
                    wint(14) = x.Item("wint14").InnerText
                    wint(15) = x.Item("wint15").InnerText
                    wint(16) = x.Item("wint16").InnerText
                    wint(17) = x.Item("wint17").InnerText
                    wint(18) = x.Item("wint18").InnerText
                    wint(19) = x.Item("wint19").InnerText
                    wint(20) = x.Item("wint20").InnerText
                    wint(21) = x.Item("wint21").InnerText
                    wint(22) = x.Item("wint22").InnerText
                    wint(23) = x.Item("wint23").InnerText

                    wint(24) = x.Item("wxpt1").InnerText
                    wint(25) = x.Item("wxpt2").InnerText
                    wint(26) = x.Item("wxpt3").InnerText
                    wint(27) = x.Item("wxpt4").InnerText
                    wint(28) = x.Item("wxpt5").InnerText
                    wint(29) = x.Item("wxpt6").InnerText
                    wint(30) = x.Item("wxpt7").InnerText
                    wint(31) = x.Item("wxpt8").InnerText
                    wint(32) = x.Item("wxpt9").InnerText
                    wint(33) = x.Item("wxpt10").InnerText

                    'services
                    servt(1) = x.Item("srvt1").InnerText
                    servt(2) = x.Item("srvt2").InnerText
                    servt(3) = x.Item("srvt3").InnerText

                    'internet
                    irnt(1) = x.Item("inrt1").InnerText
                    irnt(2) = x.Item("inrt2").InnerText
                    irnt(3) = x.Item("inrt3").InnerText
                    irnt(4) = x.Item("inrt4").InnerText
                    irnt(5) = x.Item("inrt5").InnerText
                    irnt(6) = x.Item("inrt6").InnerText
                    irnt(7) = x.Item("inrt7").InnerText
                    irnt(8) = x.Item("inrt8").InnerText
                    irnt(9) = x.Item("inrt9").InnerText
                    irnt(10) = x.Item("inrt10").InnerText
                    irnt(11) = x.Item("inrt11").InnerText
                    irnt(12) = x.Item("inrt12").InnerText
                    irnt(13) = x.Item("inrt13").InnerText
                    irnt(14) = x.Item("inrt14").InnerText
                    irnt(15) = x.Item("inrt15").InnerText
                    ' irnt(16) takes the inrt9a element, and slots 17 to 20 stay empty.
                    irnt(16) = x.Item("inrt9a").InnerText

                    'windows 7 internet
                    int7(1) = x.Item("w7int1").InnerText
                    int7(2) = x.Item("w7int2").InnerText
                    int7(3) = x.Item("w7int3").InnerText
                    int7(4) = x.Item("w7int4").InnerText

                    'messages
                    misct(1) = x.Item("bku1").InnerText
                    misct(2) = x.Item("sdps").InnerText
                    misct(3) = x.Item("sops").InnerText
                    misct(4) = x.Item("clng").InnerText
                    misct(5) = x.Item("tclnd").InnerText
                    misct(6) = x.Item("ofx").InnerText
                    misct(7) = x.Item("dbf1").InnerText
                    misct(8) = x.Item("drf1").InnerText
                    misct(9) = x.Item("drf2").InnerText
                    misct(10) = x.Item("ok1").InnerText
                    misct(11) = x.Item("estm").InnerText
                    misct(12) = x.Item("resrt").InnerText
                    misct(13) = x.Item("rbok").InnerText
                    ' misct(14) is the confirmation text that Start_Boost shows before opening
                    ' OptDlg.
                    misct(14) = x.Item("anyo").InnerText
                    misct(15) = x.Item("secs").InnerText

                    'menu

                    ReportsToolStripMenuItem.Text = x.Item("optrep").InnerText
                    LanguageToolStripMenuItem.Text = x.Item("lang").InnerText
                    ThemeToolStripMenuItem.Text = x.Item("thm").InnerText
                    CheckForUpdatesToolStripMenuItem.Text = x.Item("upd").InnerText
                    AboutToolStripMenuItem.Text = x.Item("about").InnerText
                    ExitToolStripMenuItem.Text = x.Item("exit").InnerText

                    ' Runs after the combo boxes are refilled and restores the saved indexes that
                    ' clearing removed. It also sets options_loaded.
                    Load_Options()

                Next
                ' Reached only when the load and every element lookup succeeded, and leaves the
                ' retry loop.
                Exit Do
            Catch
                ' Only the first failure shows this notice. Language is forced to English for the
                ' retry even if it was already English.
                If i = 0 Then KryptonMessageBox.Show("An error has occurred, while loading the language file. The default language file (English) will be loaded.", "Gartalin Ultimate Booster", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Language = "English"
                i += 1
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Starts the backup executable from the program folder without waiting for it.
    ''' </summary>
    Private Sub KryptonButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton2.Click
        Process.Start(IO.Path.Combine(Application.StartupPath, "MzRegistryBackup.exe"))
    End Sub

    ''' <summary>
    ''' Shows the same modal About dialog as the menu item.
    ''' </summary>
    Private Sub KryptonLinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonLinkLabel1.LinkClicked
        About.ShowDialog()
    End Sub

End Class
