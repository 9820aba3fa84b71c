''' <summary>The Language menu switches the texts that ResourceHandler gives.</summary>
Public Class LanguageTests

    <Test>
    Public Sub EachLanguageItemSwitchesTheTextsAndEnglishBringsThemBack()
        Dim texts As New ResourceHandler
        Dim items() As ToolStripMenuItem = {Main.GermanToolStripMenuItem, Main.FrenchToolStripMenuItem, Main.NederlandsToolStripMenuItem}
        Dim seen As New List(Of String)
        ' Each non-English item goes through the private click handler, and the one
        ' ResourceHandler made above reads the switched language after every click.
        For Each item In items
            CallPrivate(Main, "LanguageItem_Click", item, EventArgs.Empty)
            Assert.That(item.Checked And Not Main.EnglishToolStripMenuItem.Checked, Iz.True)
            seen.Add(texts.GetTranslatedString("NoMissingNodesToBeRemoved"))
        Next
        CallPrivate(Main, "LanguageItem_Click", Main.EnglishToolStripMenuItem, EventArgs.Empty)
        seen.Add(texts.GetTranslatedString("NoMissingNodesToBeRemoved"))
        ' Four distinct texts show that German, French, Nederlands and English each give their own
        ' translation, with English coming last.
        Assert.That(seen.Distinct().Count(), Iz.EqualTo(4))
        Assert.That(seen.Last(), Does.StartWith("There are no missing nodes"))
        Assert.That(texts.GetTranslatedString(""), Iz.EqualTo(""))
    End Sub
End Class
