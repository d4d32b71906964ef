Module guidaInLinea
    ''' <summary>
    ''' Opens the help page for topic s by passing its address to Process.Start. With the default
    ''' shell execution, this shows the page in the default browser. Every page shares one base
    ''' folder, and only the file name varies.
    ''' </summary>
    Sub guida(s As String)
        ' The base ends in a slash, so each page's file name is simply concatenated onto it.
        Dim url = "http://www.help-portal.example/aggiornamenti/aggiornamenti/galrira/"
        ' Keys are matched as whole strings, and several keys may share a page. Adding a topic
        ' needs its own Case with its file name.
        Select Case s
            ' All three rounding variants open the same page.
            Case "Arrotonda", "ArrotondaInf", "ArrotondaSup"
                System.Diagnostics.Process.Start(url + "arrotondamento_di_variabili.htm")
            Case "Azzera"
                System.Diagnostics.Process.Start(url + "azzeramento_variabili.htm")
            Case "Storico"
                System.Diagnostics.Process.Start(url + "prelievo_dati_da_archivio_storico.htm")
            Case "GGCalendari"
                System.Diagnostics.Process.Start(url + "calcolo_differenza_giorni_di_calendario.htm")
            Case "NumeroSettimana"
                System.Diagnostics.Process.Start(url + "calcola_numero_di_settimana.htm")
            ' Shares the calendar-day difference page with GGCalendari.
            Case "GGCalendarioInfraSet"
                System.Diagnostics.Process.Start(url + "calcolo_differenza_giorni_di_calendario.htm")
            Case "Converti"
                System.Diagnostics.Process.Start(url + "converti.htm")
            Case "SIimponibile"
                System.Diagnostics.Process.Start(url + "imponibile_sala_incisioni.htm")
            Case "SIcontributi"
                System.Diagnostics.Process.Start(url + "contributi_sala_incisioni.htm")
            Case "IF"
                System.Diagnostics.Process.Start(url + "confronto.htm")
            Case "GOTO"
                System.Diagnostics.Process.Start(url + "salto.htm")
            Case "CodCategoria"
                System.Diagnostics.Process.Start(url + "codcategoria.htm")
            Case "CodPercipiente"
                System.Diagnostics.Process.Start(url + "codpercipiente.htm")
            Case "TFRcoeff"
                System.Diagnostics.Process.Start(url + "tfrcoeff.htm")
            Case "TFRriduz"
                System.Diagnostics.Process.Start(url + "tfrriduz.htm")
            ' Each two-letter code maps to its own page. RR and RS open separate pages, even
            ' though their file names differ only in the prefix.
            Case "AM"
                System.Diagnostics.Process.Start(url + "am__ausiliaria_mese.htm")
            Case "DP"
                System.Diagnostics.Process.Start(url + "dp__dati_percipiente.htm")
            Case "ER"
                System.Diagnostics.Process.Start(url + "er__dati_eroganti.htm")
            Case "KA"
                System.Diagnostics.Process.Start(url + "ka__tabella_variabili_caratteri.htm")
            Case "KD"
                System.Diagnostics.Process.Start(url + "kd__tabella_variabili_date.htm")
            Case "KK"
                System.Diagnostics.Process.Start(url + "kk__tabella_variabili_numeri.htm")
            Case "RC"
                System.Diagnostics.Process.Start(url + "rc__residenza_comune.htm")
            Case "RR"
                System.Diagnostics.Process.Start(url + "rr__regione_residenza.htm")
            Case "RS"
                System.Diagnostics.Process.Start(url + "rs__regione_residenza.htm")
            Case "RV"
                System.Diagnostics.Process.Start(url + "rv__risultati_voce.htm")
            Case "ST"
                System.Diagnostics.Process.Start(url + "st__tabella_stampe.htm")
            Case "TC"
                System.Diagnostics.Process.Start(url + "tc__tabella_categoria.htm")
            Case "TD"
                System.Diagnostics.Process.Start(url + "td__tabella_date.htm")
            Case "TS"
                System.Diagnostics.Process.Start(url + "ts__tabella_servizio.htm")
            Case "VM"
                System.Diagnostics.Process.Start(url + "vm__variante_mensile.htm")
            Case "VP"
                System.Diagnostics.Process.Start(url + "vp__voce_precedente.htm")
            ' Any unlisted key lands on the index page, so every call tries to open a page. This
            ' includes an empty string or Nothing, which VB compares as empty. A failure inside
            ' Process.Start is not caught here and reaches the caller.
            Case Else
                System.Diagnostics.Process.Start(url + "index.htm")
        End Select
    End Sub
End Module
