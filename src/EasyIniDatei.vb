Imports System.IO

''' <summary>
''' Static wrappers that create a new INIDatei on every call and ignore all errors.
''' </summary>
Public Class EasyIniDatei

#Region "Statische Funktionen"
    ' betrifft: statische Verhältnisse
    ' Aufgabe  : gegebenen Schlüssel aus Initialisierungsdatei lesen

    ' Eingaben : IniPath --> Pfad
    '            Sektion --> Unterabschnitt in der Initialisierungsdatei
    '                Ein Abschnitt wird in INI-Dateien üblicherweise durch eckige Klammern gekennzeichnet,
    '                darunter steht ein Schlüssel mit Wert, z.B.
    '                        [Datentyp]
    '                        Schlüssel = Wert
    '            Schlüssel --> Verweisname zu vorbelegtem Wert in innerer INI-Datei
    '            Standardwert --> eigener Wert, der als Argument überschrieben werden kann.
    ' Ausgabe  : richtigen Wert in innerer INI-Datei für gegebenen Verweisnamen

    Public Shared Function WertLesen(ByVal IniPath As String, _
                            ByVal Sektion As String, _
                            ByVal Schlüssel As String, _
                            Optional ByVal Standardwert As String = "", _
                            Optional ByVal BufferSize As Integer = 1024) _
    As String

        ' Any error skips to the next statement, so a failed read leaves Wert at "" and nothing is
        ' raised to the caller.
        On Error Resume Next

        Dim Wert As String = ""

        ' An empty path returns an empty string even when a default is given.
        If IniPath <> "" Then
            ' Existiert die Datei überhaupt?
            If File.Exists(IniPath) Then
                ' Im Abschnitt aus Sektion den Verweis aus Schlüssel suchen

                Dim INI As INIDatei
                INI = New INIDatei(IniPath)
                Wert = INI.WertLesen(Sektion, Schlüssel, Standardwert, BufferSize)
                INI = Nothing

            ElseIf Trim(Standardwert) <> "" Then
                ' Datei existiert noch nicht
                ' Standardwert nur zurückgeben, falls er nicht nur Leerstring enthält
                Wert = Standardwert
            End If
        End If

        ' Clears the error state left by Resume Next so the caller does not see it in Err.
        Err.Clear()
        Return Wert

    End Function


    Public Shared Function WertSchreiben(ByVal IniPath As String, ByVal Sektion As String, _
           ByVal Schlüssel As String, ByVal Wert As String) As String

        On Error Resume Next

        Dim retwert As String = ""

        If IniPath <> "" Then

            Dim INI As INIDatei
            INI = New INIDatei(IniPath)
            INI.WertSchreiben(Sektion, Schlüssel, Wert)
            INI = Nothing
        End If
        Err.Clear()
        ' Always returns an empty string, because write failures are swallowed and never reported.
        Return retwert
    End Function

#End Region

End Class
