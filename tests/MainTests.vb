Imports ComponentFactory.Krypton.Toolkit

Public Class MainTests
    Implements IDisposable

    Public Sub New()
        Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reset()
    End Sub

    <Fact>
    Public Sub StartShowsTheEnglishTextsAndFillsBothLists()
        If RanInProgramFolder(Me) Then Return
        Dim window As Main = StartMain()
        Assert.Empty(Messages)
        Assert.Equal(English("sbs"), Find(Of KryptonButton)(window, "KryptonButton1").Text)
        Assert.Equal(English("oic"), Find(Of KryptonLabel)(window, "KryptonLabel1").Text)
        Assert.Equal(English("ctf"), Find(Of KryptonCheckBox)(window, "KryptonCheckBox1").Text)
        Assert.Equal(English("mno"), Find(Of KryptonHeaderGroup)(window, "KryptonHeaderGroup1").ValuesPrimary.Heading)
        Assert.Equal(English("nvr"), Find(Of KryptonLinkLabel)(window, "KryptonLinkLabel2").Text)
        Dim connections As KryptonComboBox = Find(Of KryptonComboBox)(window, "KryptonComboBox1")
        Assert.Equal(11, connections.Items.Count)
        Assert.Equal("DSL (" & English("upto") & " 768 kbps)", connections.Items(1))
        Assert.Equal(English("cbc"), connections.SelectedItem)
        Assert.Equal(4, Find(Of KryptonComboBox)(window, "KryptonComboBox2").Items.Count)
    End Sub

    <Fact>
    Public Sub MissingLanguageFileGivesTheNoticeThenEnglish()
        If RanInProgramFolder(Me) Then Return
        Microsoft.Win32.Registry.SetValue(ToolsKey, "MzUltimateBooster_Language", "Klingon")
        Answer(DialogResult.OK)
        Dim window As Main = StartMain()
        Assert.Equal({"An error has occurred, while loading the language file. The default language file (English) will be loaded."}, Messages)
        Assert.Equal(English("sbs"), Find(Of KryptonButton)(window, "KryptonButton1").Text)
        Assert.Equal("English", window.Language)
    End Sub

End Class
