Imports System.IO

''' <summary>
''' Liest und schreibt Schlüssel einer INI-Datei, ohne Windows-API.
''' </summary>
Public Class INIDatei

    Private ReadOnly Pfad As String
    Private Zeilen As List(Of String)

    Public Sub New(ByVal IniPath As String)
        Pfad = IniPath
    End Sub

#Region "Lesen und Schreiben"
    ' Ausgabe  : Wert des Schlüssels oder Standardwert, höchstens BufferSize - 1 Zeichen
    Public Function WertLesen(ByVal Sektion As String, ByVal Schlüssel As String, _
           Optional ByVal Standardwert As String = "", _
           Optional ByVal BufferSize As Integer = 1024) As String

        Dim i As Integer = Suchen(Sektion, Schlüssel)
        If i >= 0 Then Standardwert = Mid(Zeilen(i), InStr(Zeilen(i), "=") + 1).Trim()
        Return Left(Standardwert, BufferSize - 1)
    End Function

    ' Aufgabe  : Wert ersetzen, sonst Schlüssel ans Ende der Sektion, sonst Sektion anhängen
    Public Sub WertSchreiben(ByVal Sektion As String, ByVal Schlüssel As String, ByVal Wert As String)
        Dim Ende As Integer
        Dim i As Integer = Suchen(Sektion, Schlüssel, Ende)
        If i >= 0 Then Zeilen.RemoveAt(i) : Ende = i
        If Ende < 0 Then Zeilen.Add("[" & Sektion & "]") : Ende = Zeilen.Count
        Zeilen.Insert(Ende, Schlüssel & "=" & Wert)
        File.WriteAllLines(Pfad, Zeilen)
    End Sub

    ' Ausgabe  : Zeile des Schlüssels in der Sektion, sonst -1;
    '            Ende --> Zeile hinter dem letzten Eintrag der Sektion, ohne Sektion -1
    Private Function Suchen(ByVal Sektion As String, ByVal Schlüssel As String, _
           Optional ByRef Ende As Integer = -1) As Integer

        Zeilen = If(File.Exists(Pfad), File.ReadAllLines(Pfad), {}).ToList()
        Ende = -1
        For i As Integer = 0 To Zeilen.Count - 1
            Dim Zeile As String = Zeilen(i).Trim()
            If Zeile.StartsWith("[") AndAlso Zeile.EndsWith("]") Then
                If Ende >= 0 Then Exit For
                If String.Compare(Mid(Zeile, 2, Len(Zeile) - 2).Trim(), Sektion, True) = 0 Then Ende = i + 1
            ElseIf Ende >= 0 AndAlso Zeile <> "" Then
                Ende = i + 1
                If InStr(Zeile, "=") > 0 AndAlso _
                   String.Compare(Zeile.Split("="c)(0).Trim(), Schlüssel, True) = 0 Then Return i
            End If
        Next
        Return -1
    End Function
#End Region

End Class
