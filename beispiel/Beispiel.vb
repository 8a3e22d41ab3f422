Imports ObteNex

''' <summary>
''' Beispiel: schreiben IniPath Sektion Schlüssel Wert, lesen IniPath Sektion Schlüssel [Standardwert]
''' </summary>
Module Beispiel

    Sub Main(ByVal Argumente As String())
        If Argumente(0) = "schreiben" Then
            EasyIniDatei.WertSchreiben(Argumente(1), Argumente(2), Argumente(3), Argumente(4))
        ElseIf Argumente(0) = "lesen" Then
            Console.WriteLine(EasyIniDatei.WertLesen(Argumente(1), Argumente(2), Argumente(3), _
                              If(Argumente.Length > 4, Argumente(4), "")))
        End If
    End Sub

End Module
