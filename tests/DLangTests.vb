''' <summary>
''' Checks that DLang reads a tab-separated language file whose first row names the columns:
''' CountLanguages returns that whole row including the code column, SetLanguage picks a column by
''' index, and GetV returns that column's caption or "?" for an unknown code.
''' </summary>
Public Class DLangTests
    <Fact>
    Public Sub ReadsEachLanguageColumn()
        Dim Lang As New DLang
        Lang.LangFile = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Lang.LangFile, String.Join(vbCrLf, "Code" & vbTab & "English" & vbTab & "Czech", "hello" & vbTab & "Hello" & vbTab & "Ahoj", "file" & vbTab & "File" & vbTab & "Soubor"))

        Assert.Equal({"Code", "English", "Czech"}, Lang.CountLanguages())
        Assert.Equal(3L, Lang.SetLanguage(1))
        Assert.Equal("Hello", Lang.GetV("hello"))
        Lang.SetLanguage(2)
        Assert.Equal("Ahoj", Lang.GetV("hello"))
        Assert.Equal("Soubor", Lang.GetV("file"))
        Assert.Equal("?", Lang.GetV("missing"))
    End Sub
End Class
