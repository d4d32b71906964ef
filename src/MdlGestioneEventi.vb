Module MdlGestioneEventi

    ''' <summary>
    ''' Builds one EXEC call to the IN_RegistroEventi stored procedure as SQL text and runs it
    ''' through EseguiSQLNew with a command made from cn (or GlobGen). The arguments go in this order:
    ''' GlobU.IDUtente, the operation code, a description whose format depends on the operation, the
    ''' literal 100, Dettaglio, the error flag and a working-database code. Erogante and Percipiente
    ''' use -1 to mean "not given". Any runtime error after On Error is shown in a message box, and
    ''' the function then returns with no value.
    ''' </summary>
    Function RegistraEvento(ByVal operazione As Long, Optional Erogante As Long = -1, Optional Percipiente As Long = -1, Optional stringa As String = "", Optional Dettaglio As String = "", Optional ByVal errore As Boolean = False, Optional ByVal cn As SqlClient.SqlConnection = Nothing)
        Dim comandoSQL As String
        Dim stringaEseguita As String
        Dim cmd As SqlClient.SqlCommand

        'Permette di registrare i vari eventi sul database
        If cn Is Nothing Then cn = GlobGen
        cmd = cn.CreateCommand
        On Error GoTo Err_RegistraEvento

        Dim strErogante As String
        Dim strPercipiente As String

        stringaEseguita = ""
        ' The employer number is padded to three digits, so 7 becomes "007". It stays empty when
        ' the default -1 is passed.
        If Erogante <> -1 Then
            strErogante = Format(Erogante, "000")
        Else
            strErogante = ""
        End If
        ' The employee number is padded to five digits, so 42 becomes "00042".
        If Percipiente <> -1 Then
            strPercipiente = Format(Percipiente, "00000")
        Else
            strPercipiente = ""
        End If


        comandoSQL = "EXEC IN_RegistroEventi "
        comandoSQL &= GlobU.IDUtente & ", "
        comandoSQL &= operazione & ", "

        ' The operation chooses the description format. VB runs only the first Case that matches.
        ' Reg_ArchiviaTabPer shares value 34 with Reg_ModOpzioniU, so it falls into the
        ' empty-description Case.
        Select Case operazione
            Case E_Eventi.Reg_ErrGenerico
                ' Only the first 200 characters of stringa go into the description, with their
                ' apostrophes doubled after the cut and a trailing space added. The whole of
                ' stringa then replaces the caller's Dettaglio.
                comandoSQL &= "'" + RaddoppiaCarattere(Left(stringa, 200), "'") & " " & "'"
                Dettaglio = stringa
            Case E_Eventi.Reg_Avvio, E_Eventi.Reg_Chiudi, E_Eventi.Reg_DuplicaArchivi, E_Eventi.Reg_Elaborazione, E_Eventi.Reg_ModCollocamento, E_Eventi.Reg_InsSelettivo, E_Eventi.Reg_Inizializza, E_Eventi.Reg_StampaLU, E_Eventi.Reg_ArchiviaLU, E_Eventi.Reg_ForzaDuplicheAuto, E_Eventi.Reg_CreaProduzione, E_Eventi.Reg_ArchiviaModifiche, E_Eventi.Reg_RipristinoArchivi, E_Eventi.Reg_BackupDBSQL, E_Eventi.Reg_AzzeraDatiAP, E_Eventi.Reg_Forza_ST_Uff, E_Eventi.Reg_ForzaStoricoMens, E_Eventi.Reg_ForzaAzzAP, E_Eventi.Reg_AggiornaDB, E_Eventi.Reg_ModOpzioniU
                comandoSQL &= "''"
            Case E_Eventi.Reg_ModOpzioni, E_Eventi.Reg_CreaErogante, E_Eventi.Reg_ModErogante, E_Eventi.Reg_CancErogante, E_Eventi.Reg_ModTabella, E_Eventi.Reg_CreaPercipiente, E_Eventi.Reg_CreaSC, E_Eventi.Reg_EliminaSC
                comandoSQL &= "'Erogante: " & strErogante & "'"
            Case E_Eventi.Reg_ModPercipiente, E_Eventi.Reg_CancPercipiente, E_Eventi.Reg_ModificaSC
                comandoSQL &= "'Erogante: " & strErogante & " - Percipiente: " & strPercipiente & "'"
            Case E_Eventi.Reg_DupErogante, E_Eventi.Reg_STLibMatricola, E_Eventi.Reg_EliminaF24, E_Eventi.Reg_CreaF24, E_Eventi.Reg_InsPersonalizzato, E_Eventi.Reg_ArchiviaTabPer, E_Eventi.Reg_SbloccaChiusura, E_Eventi.Reg_ImportaPresenze, E_Eventi.Reg_CUElimina
                ' With Erogante 7 and Percipiente 42 this gives 'Erogante: 007 - Percipiente:
                ' 00042 ' followed by stringa with its apostrophes doubled.
                comandoSQL &= "'Erogante: " & strErogante & " - Percipiente: " & strPercipiente & " " & RaddoppiaCarattere(stringa, "'") & "'"
            Case E_Eventi.Reg_ModLibMatricola, E_Eventi.Reg_SalvaF24
                comandoSQL &= "'" & RaddoppiaCarattere(stringa, "'") & " - Erogante: " & strErogante & "'"
            Case E_Eventi.Reg_ModUtente, E_Eventi.Reg_CreaUtente, E_Eventi.Reg_CancUtente, E_Eventi.Reg_Storicizza, E_Eventi.Reg_ModUNIEMENS, E_Eventi.Reg_ModificaAliquota, E_Eventi.Reg_EliminaCertificazioni, E_Eventi.Reg_SostituisciSC, E_Eventi.Reg_CopiaArchivi, E_Eventi.Reg_DuplicaArchiviPerc, E_Eventi.Reg_EliminaRisultati, E_Eventi.Reg_SbloccoLU, E_Eventi.Reg_CambioDBLavoro
                comandoSQL &= "'" & RaddoppiaCarattere(stringa, "'") & "'"
            Case E_Eventi.Reg_ModificaPresenze, E_Eventi.Reg_ModificaPresenzeENPALS, E_Eventi.Reg_GenerazioneFileZip, E_Eventi.Reg_CancellaIndirizziCessati, E_Eventi.Reg_ImportaDati770, E_Eventi.Reg_CUModCodDip
                comandoSQL &= "'Erogante: " & strErogante & " " & RaddoppiaCarattere(stringa, "'") & "'"

        End Select

        ' Dettaglio is always passed through RaddoppiaCarattere, so its apostrophes stay inside the SQL
        ' string literal. CInt(True) is -1 in VB, so the flag is sent as -1 or 0.
        comandoSQL &= ", " & 100 & ", '" & RaddoppiaCarattere(Dettaglio, "'") & "', " & CInt(errore)
        ' Each known working-database name maps to 0, 1 or 2. Any other name adds no final
        ' argument.
        Select Case GlobU.DBLav
            Case DBCorrente
                comandoSQL &= ", 0"
            Case DBTemporaneo
                comandoSQL &= ", 1"
            Case DBCUD
                comandoSQL &= ", 2"
        End Select

        EseguiSQLNew(comandoSQL, cmd, True)


Exit_RegistraEvento:

        Exit Function

Err_RegistraEvento:

        MsgBox("Error " & Err().Number & " (" & Err().Description &
           ") in procedure RegistraEvento of Modulo UtilDatabase")
        Resume Exit_RegistraEvento

    End Function

    ''' <summary>
    ''' Doubles every occurrence of Carattere in s, which is how an apostrophe is escaped inside a
    ''' SQL string literal. An empty s returns an empty string. The scan runs from the right end, so
    ''' every inserted character lies beyond the part still being searched and is never found again.
    ''' </summary>
    Function RaddoppiaCarattere(ByVal s As String, Optional ByVal Carattere As String = "'") As String
        Dim posizione As String
        Dim risultato As String

        'Raddoppia ogni occorrenza del carattere indicato
        If s <> "" Then
            risultato = s
            posizione = InStrRev(risultato, Carattere)
            Do While posizione <> 0
                ' Inserts one extra Carattere before the one found. For "l'anno" the apostrophe is
                ' at position 2, so the result is "l" & "'" & "'anno" = "l''anno".
                risultato = Left(risultato, posizione - 1) & Carattere & Mid(risultato, posizione)
                posizione = posizione - 1
                ' The next search covers only the text to the left of the occurrence just handled.
                ' In the example that text is "l", which has no apostrophe, so the loop ends.
                posizione = InStrRev(Left(risultato, posizione), Carattere)
            Loop
        Else
            risultato = ""
        End If

        Return risultato
    End Function

    ''' <summary>
    ''' These codes are sent to the stored procedure as numbers. The values are not contiguous, and
    ''' two names share 34.
    ''' </summary>
    Enum E_Eventi
        Reg_ErrGenerico = 0
        Reg_Avvio = 1
        Reg_Chiudi = 2
        Reg_ModOpzioni = 3
        Reg_ModOpzioniU = 34
        Reg_CreaErogante = 4
        Reg_ModErogante = 5
        Reg_CancErogante = 6
        Reg_CreaPercipiente = 7
        Reg_ModPercipiente = 8
        Reg_CancPercipiente = 9
        Reg_DupErogante = 11
        Reg_ModTabella = 14
        Reg_CreaUtente = 15
        Reg_ModUtente = 16
        Reg_CancUtente = 17
        Reg_ModCollocamento = 18
        Reg_ModLibMatricola = 19
        Reg_STLibMatricola = 20
        Reg_CreaProduzione = 21
        Reg_DuplicaArchivi = 22
        Reg_Storicizza = 23
        Reg_Elaborazione = 24
        Reg_SalvaF24 = 25
        Reg_EliminaF24 = 26
        Reg_CreaF24 = 27
        Reg_Inizializza = 28
        Reg_InsSelettivo = 29
        Reg_InsPersonalizzato = 30
        Reg_StampaLU = 31
        Reg_ModUNIEMENS = 32
        Reg_ArchiviaLU = 33
        Reg_ArchiviaTabPer = 34
        Reg_ForzaDuplicheAuto = 35
        Reg_ModificaAliquota = 36
        Reg_ArchiviaModifiche = 37
        Reg_EliminaCertificazioni = 38
        Reg_ModificaSC = 39
        Reg_CreaSC = 40
        Reg_EliminaSC = 41
        Reg_SostituisciSC = 42

        Reg_CopiaArchivi = 225
        Reg_RipristinoArchivi = 226
        Reg_BackupDBSQL = 227
        Reg_DuplicaArchiviPerc = 228
        Reg_AzzeraDatiAP = 229
        Reg_EliminaRisultati = 231
        Reg_SbloccaChiusura = 232
        Reg_SbloccoLU = 233
        Reg_Forza_ST_Uff = 234
        Reg_ForzaStoricoMens = 235
        Reg_ForzaAzzAP = 236
        Reg_CambioDBLavoro = 237
        Reg_AggiornaDB = 238

        Reg_ModificaPresenze = 300
        Reg_ModificaPresenzeENPALS = 301
        Reg_ImportaPresenze = 302
        Reg_GenerazioneFileZip = 303

        Reg_CancellaIndirizziCessati = 400

        Reg_ImportaDati770 = 401

        Reg_CUModCodDip = 402
        Reg_CUElimina = 403

    End Enum


End Module
