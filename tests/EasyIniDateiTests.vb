Imports System.IO
Imports ObteNex
Imports Xunit

''' <summary>
''' Tests der beiden Aufgaben von EasyIniDatei und der Regeln darunter.
''' </summary>
Public Class EasyIniDateiTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own empty temporary
    ''' directory and a.ini does not exist until written.
    ''' </summary>
    Private ReadOnly Pfad As String = Directory.CreateTempSubdirectory().FullName & "/a.ini"

    <Fact>
    Public Sub SchreibenUndLesen()
        EasyIniDatei.WertSchreiben(Pfad, "Datentyp", "Farbe", "rot")
        Assert.Equal("rot", EasyIniDatei.WertLesen(Pfad, "Datentyp", "Farbe"))
    End Sub

    <Fact>
    Public Sub ZweiSektionenMitGleichemSchlüssel()
        ' Both sections hold the same key, so the lookup must stay within the matching section,
        ' ignoring case and surrounding spaces.
        File.WriteAllLines(Pfad, {"[A]", " Farbe = rot ", "", "[b]", "farbe=blau"})
        Assert.Equal("blau", EasyIniDatei.WertLesen(Pfad, "B", "FARBE"))
        ' Buffer size 3 keeps at most 2 characters, so "rot" becomes "ro".
        Assert.Equal("ro", EasyIniDatei.WertLesen(Pfad, "A", "Farbe", "", 3))
    End Sub

    <Fact>
    Public Sub FehlendeWerte()
        Assert.Equal("grau", EasyIniDatei.WertLesen(Pfad, "A", "Farbe", "grau"))
        Assert.Equal("", EasyIniDatei.WertLesen(Pfad, "A", "Farbe", " "))
        Assert.Equal("", EasyIniDatei.WertLesen("", "A", "Farbe", "grau"))
        File.WriteAllLines(Pfad, {"[A]", "Form=rund"})
        Assert.Equal("grau", EasyIniDatei.WertLesen(Pfad, "A", "Farbe", "grau"))
    End Sub

    <Fact>
    Public Sub SchreibenInBestehendeSektion()
        File.WriteAllLines(Pfad, {"[A]", "Farbe=rot", "", "[B]", "Form=eckig"})
        ' Expected: the new key lands after section A's last non-empty line, before the blank
        ' line.
        EasyIniDatei.WertSchreiben(Pfad, "a", "Form", "rund")
        ' Expected: the existing entry is replaced in place and takes the key's new spelling
        ' "form".
        EasyIniDatei.WertSchreiben(Pfad, "B", "form", "oval")
        Assert.Equal({"[A]", "Farbe=rot", "Form=rund", "", "[B]", "form=oval"}, File.ReadAllLines(Pfad))
    End Sub

End Class
