Partial Public Class GestioneFormule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the stored header row for (CodE, Covo) into the check lists and text boxes. Any
    ''' failure, including an empty result, lands in the Catch and is shown with the method name
    ''' appended.
    ''' </summary>
    Private Sub aggiornaTestata()
        Dim temp As String = ""
        Dim valIntero As Integer
        Try
            If Not nuovaVoceFlag Then
                Z_SCaTeTableAdapter.Connection.ConnectionString = sc_SisCalc.GlobConnString
                ' Only the first row of the result is read. A query that returns no rows throws at
                ' the index and is handled by the Catch below.
                Dim Z_SCaTe = Z_SCaTeTableAdapter.GetDataBy11(SistemaElaborazioneStart.CodE, Covo)

                ' Qual is a bitmask in which bit i checks qualification i. For example, 5 (binary
                ' 101) checks items 0 and 2 and clears the other seven.
                valIntero = Nz(Z_SCaTe(0).Qual, 0)
                For i = 0 To 8
                    ' 2 ^ i yields a Double, which VB converts before the bitwise And, so only bit
                    ' i is tested.
                    If (valIntero And 2 ^ i) <> 0 Then
                        clbQualifiche.SetItemChecked(i, True)
                    Else
                        clbQualifiche.SetItemChecked(i, False)
                    End If
                Next
                valIntero = Nz(Z_SCaTe(0).Inib, 0)
                For i = 0 To 3
                    If (valIntero And 2 ^ i) <> 0 Then
                        clbInibizioni.SetItemChecked(i, True)
                    Else
                        clbInibizioni.SetItemChecked(i, False)
                    End If
                Next

                ' Stdc and STCe are read as integers where -1 (the VB value of True) means
                ' checked. Any other number, including 1, leaves the item unchecked.
                valIntero = Nz(Z_SCaTe(0).Stdc, 0)
                If valIntero = -1 Then
                    clbVarie.SetItemChecked(0, True)
                Else
                    clbVarie.SetItemChecked(0, False)
                End If

                valIntero = Nz(Z_SCaTe(0).STCe, 0)
                If valIntero = -1 Then
                    clbVarie.SetItemChecked(1, True)
                Else
                    clbVarie.SetItemChecked(1, False)
                End If

                ' STBo and Prot are compared with True instead of -1, so any nonzero stored value
                ' checks the item.
                If Nz(Z_SCaTe(0).STBo, 0) = True Then
                    clbVarie.SetItemChecked(2, True)
                Else
                    clbVarie.SetItemChecked(2, False)
                End If

                If Nz(Z_SCaTe(0).Prot, 0) = True Then
                    clbVarie.SetItemChecked(3, True)
                Else
                    clbVarie.SetItemChecked(3, False)
                End If

                ' Maps the stored modification kind to a label: 0 Manuale, 1 Duplica, 2
                ' Sostituzione, anything else blank. Only Duplica shows a source.
                valIntero = Nz(Z_SCaTe(0).T_Modifica, 0)
                If valIntero = 0 Then
                    txtTipoMod.Text = "Manuale"
                    txtEroganteOrigine.Text = ""
                ElseIf valIntero = 1 Then
                    txtTipoMod.Text = "Duplica"
                    ' The source is zero-padded to three digits, so 7 shows as "007".
                    txtEroganteOrigine.Text = Format(Nz(Z_SCaTe(0).Origine, 0), "000")
                ElseIf valIntero = 2 Then
                    txtTipoMod.Text = "Sostituzione"
                    txtEroganteOrigine.Text = ""
                Else
                    txtTipoMod.Text = ""
                    txtEroganteOrigine.Text = ""
                End If

                ' A null column and an empty string both end as an empty text box.
                If Not Nz(Z_SCaTe(0).IsProtezioneNull, True) Then
                    temp = Nz(Z_SCaTe(0).Protezione, "")
                    If Not temp = "" Then
                        txtProtezione.Text = temp
                    Else
                        txtProtezione.Text = ""
                    End If
                Else
                    txtProtezione.Text = ""
                End If
                If Not Nz(Z_SCaTe(0).IsAnnotazioniNull, True) Then
                    temp = Nz(Z_SCaTe(0).Annotazioni, "")
                    If Not temp = "" Then
                        txtAnnotazioni.Text = temp
                    Else
                        txtAnnotazioni.Text = ""
                    End If
                Else
                    txtAnnotazioni.Text = ""
                End If
                ' Runs after both note boxes are filled, so it sees the loaded protection text.
                showProtezione()

                ' Refills the dataset table with the same two keys once the controls are set,
                ' keeping AppEroGF.Z_SCaTe aligned with the row just shown.
                Z_SCaTeTableAdapter.FillBy(AppEroGF.Z_SCaTe, SistemaElaborazioneStart.CodE, Covo)
            End If
        Catch err As Exception
            ' err.ToString includes the stack trace as well as the message.
            MsgBox(err.ToString & " - aggiornaTestata")
        End Try
    End Sub
    ''' <summary>
    ''' Gathers every violated rule into one message, shows them together and returns False. It
    ''' returns True only when no rule fails. The regexes are unanchored, so a match anywhere in the
    ''' code text counts.
    ''' </summary>
    Private Function TestataChecked() As Boolean
        Dim temp = ""
        ' Type is mandatory; every rule below branches on its value.
        If cmbTipo.SelectedValue = "" Then temp += "La voce Tipo In testata è obbligatoria" & vbNewLine
        If Not cmbTipo.SelectedValue = "I" Then
            ' Every type except "I" needs an RV assignment with a 1 to 4 digit index, such as
            ' "RV(12) = A + B". The spaces around "=" are required by the pattern.
            If System.Text.RegularExpressions.Regex.IsMatch(fctbCodice.Text, "RV\([0-9]{1,4}\) = .*") = False Then
                temp += "Se il Tipo specificato In testata è diverso da ""I - Intermedia"" deve essere presente un'istruzione con destinazione RV" & vbNewLine
            End If
        End If
        If cmbTipo.SelectedValue = "I" Then
            ' For type "I", any ST(0)..ST(5) reference requires at least one line assigning from
            ' Storico(ST(d), ...). The second pattern is checked against the whole text, not per
            ' reference.
            If System.Text.RegularExpressions.Regex.IsMatch(fctbCodice.Text, "ST\([0-5]{1}\)") = True Then
                If System.Text.RegularExpressions.Regex.IsMatch(fctbCodice.Text, ".* = Storico\(ST\([0-5]{1}\)\, .*") = False Then
                    temp += "Non è possibile inserire ST in quel modo se il Tipo specificato è ""I - Intermedia""" & vbNewLine
                End If
            End If
        End If
        ' For types N, C/T and R the code must assign ST(0), ST(3) and ST(4) respectively. These
        ' checks stack with the RV rule above, since none of these types is "I".
        If cmbTipo.SelectedValue = "N" Then
            If System.Text.RegularExpressions.Regex.IsMatch(fctbCodice.Text, "ST\(0\) = .*") = False Then
                temp += "Se il Tipo specificato in testata è ""N - Neutra"" deve essere presente un'istruzione con destinazione ST(0)" & vbNewLine
            End If
        End If
        If cmbTipo.SelectedValue = "C" Or cmbTipo.SelectedValue = "T" Then
            If System.Text.RegularExpressions.Regex.IsMatch(fctbCodice.Text, "ST\(3\) = .*") = False Then
                temp += "Se il Tipo specificato in testata è ""C - Competenza"" o ""T - Trattenuta"" deve essere presente un'istruzione con destinazione ST(3)" & vbNewLine
            End If
        End If
        If cmbTipo.SelectedValue = "R" Then
            If System.Text.RegularExpressions.Regex.IsMatch(fctbCodice.Text, "ST\(4\) = .*") = False Then
                temp += "Se il Tipo specificato in testata è ""R - Componente retribuzione"" deve essere presente un'istruzione con destinazione ST(4)" & vbNewLine
            End If
        End If
        ' At least one of the nine qualifications must be checked.
        If clbQualifiche.CheckedItems.Count = 0 Then temp += "Selezionare almeno una qualifica" & vbNewLine
        ' Item 3 of clbVarie is the protection flag. When it is set, the protection reason must be
        ' non-empty.
        If (clbVarie.GetItemChecked(3) And txtProtezione.Text = "") Then temp += "Se ""Voce Protetta"" è selezionato è necessario inserire una motivazione nel campo di testo" & vbNewLine
        ' An empty accumulator means every rule passed.
        If temp = "" Then
            Return True
        Else
            MsgBox(temp, MsgBoxStyle.Exclamation)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Inverse of the mapping in aggiornaTestata: the label in txtTipoMod becomes 0, 1 or 2.
    ''' </summary>
    Private Function convertiTipoModifica() As Integer
        Select Case txtTipoMod.Text
            Case "Manuale"
                Return 0
            Case "Duplica"
                Return 1
            Case "Sostituzione"
                Return 2
            ' Any other text falls out of the Select without a Return, so the function yields the
            ' Integer default 0, the same value as "Manuale".
            Case Else

        End Select
    End Function
    ''' <summary>
    ''' Rebuilds the four-bit inhibition mask that aggiornaTestata expands. For example, items 0 and
    ''' 3 checked give 1 Or 8 = 9.
    ''' </summary>
    Private Function convertiInibizioniint() As Integer
        Dim valIntero As Integer
        For i = 0 To 3
            If clbInibizioni.GetItemChecked(i) Then
                ' The Double from 2 ^ i is converted to Integer before the Or.
                valIntero = 2 ^ i Or valIntero
            Else
            End If
        Next
        Return valIntero
    End Function
    ''' <summary>
    ''' Same scheme over nine qualification bits, so all items checked give 511.
    ''' </summary>
    Private Function convertiQualificheint() As Integer
        Dim valIntero As Integer
        For i = 0 To 8
            If clbQualifiche.GetItemChecked(i) Then
                valIntero = 2 ^ i Or valIntero
            Else
            End If
        Next
        Return valIntero
    End Function

    ''' <summary>
    ''' Serialises the header controls and the code into one tagged string that importaDaFile reads
    ''' back tag by tag. Values are concatenated as they stand.
    ''' </summary>
    Function creaFiledaEsportare() As String
        Dim Descrizione As String = txtDescrizione.Text
        Dim Tipo As String = cmbTipo.SelectedValue
        Dim INPS As String = cmbINPS.SelectedValue
        Dim IRPE As String = cmbIRPEF.SelectedValue
        Dim TFR As String = cmbTFR.SelectedValue
        Dim D201 As String = cmbDP1201.SelectedValue
        Dim D202 As String = cmbDP1202.SelectedValue
        Dim D203 As String = cmbDP1203.SelectedValue
        Dim D204 As String = cmbDP1204.SelectedValue
        Dim D205 As String = cmbDP1205.SelectedValue
        Dim D206 As String = cmbDP1206.SelectedValue
        Dim D207 As String = cmbDP1207.SelectedValue
        Dim D208 As String = cmbDP1208.SelectedValue
        Dim D209 As String = cmbDP1209.SelectedValue
        Dim D210 As String = cmbDP1210.SelectedValue
        Dim qualifiche As Integer = convertiQualificheint()
        Dim inibizioni As Integer = convertiInibizioniint()
        ' GetItemChecked returns a Boolean, which turns into "True" or "False" when stored in a
        ' String. The two Replace calls then change it to "1" or "0".
        Dim Stdc As String = clbVarie.GetItemChecked(0)
        Stdc = Stdc.Replace("True", 1)
        Stdc = Stdc.Replace("False", 0)
        Dim Prot As String = clbVarie.GetItemChecked(3)
        Prot = Prot.Replace("True", 1)
        Prot = Prot.Replace("False", 0)
        Dim STCe As String = clbVarie.GetItemChecked(1)
        STCe = STCe.Replace("True", 1)
        STCe = STCe.Replace("False", 0)
        Dim STBo As String = clbVarie.GetItemChecked(2)
        STBo = STBo.Replace("True", 1)
        STBo = STBo.Replace("False", 0)
        ' CDate throws when the text is not a date, and nothing here catches it, so the exception
        ' reaches the caller.
        Dim Modificata As Date = CDate(txtDataUltimaMod.Text)
        Dim Utente As String = txtUtenteUltimaMod.Text
        Dim T_Modifica As Integer = convertiTipoModifica()
        Dim Origine As String
        Dim Annotazioni As String = txtAnnotazioni.Text
        Dim Protezione As String = txtProtezione.Text
        ' A blank source is exported as 0.
        If txtEroganteOrigine.Text = "" Then
            Origine = 0
        Else
            Origine = txtEroganteOrigine.Text
        End If
        ' The checkbox flags are written as 1/0 here, while the database read in aggiornaTestata
        ' treats -1 as checked for Stdc and STCe.
        Dim temp As String = "<Voce>"
        temp &= "<CodErogante>" & SistemaElaborazioneStart.CodE & "</CodErogante>"
        temp &= "<CoVo>" & Covo & "</CoVo>"
        temp &= "<Testata>"
        temp &= "<Descrizione>" & Descrizione & "</Descrizione>"
        temp &= "<Tipo>" & Tipo & "</Tipo>"
        temp &= "<INPS>" & INPS & "</INPS>"
        temp &= "<IRPE>" & IRPE & "</IRPE>"
        temp &= "<TFR>" & TFR & "</TFR>"
        temp &= "<qualifiche>" & qualifiche & "</qualifiche>"
        temp &= "<inibizioni>" & inibizioni & "</inibizioni>"
        temp &= "<Stdc>" & Stdc & "</Stdc>"
        temp &= "<STCe>" & STCe & "</STCe>"
        temp &= "<STBo>" & STBo & "</STBo>"
        temp &= "<Prot>" & Prot & "</Prot>"
        temp &= "<D201>" & D201 & "</D201>"
        temp &= "<D202>" & D202 & "</D202>"
        temp &= "<D203>" & D203 & "</D203>"
        temp &= "<D204>" & D204 & "</D204>"
        temp &= "<D205>" & D205 & "</D205>"
        temp &= "<D206>" & D206 & "</D206>"
        temp &= "<D207>" & D207 & "</D207>"
        temp &= "<D208>" & D208 & "</D208>"
        temp &= "<D209>" & D209 & "</D209>"
        temp &= "<D210>" & D210 & "</D210>"
        temp &= "<Modificata>" & Modificata & "</Modificata>"
        temp &= "<Utente>" & Utente & "</Utente>"
        temp &= "<T_Modifica>" & T_Modifica & "</T_Modifica>"
        temp &= "<Origine>" & Origine & "</Origine>"
        temp &= "<Annotazioni>" & Annotazioni & "</Annotazioni>"
        ' Prot holds "1" or "0"; it is compared with 1 numerically. The Protezione tag is written
        ' only for protected entries.
        If Prot = 1 Then temp &= "<Protezione>" & Protezione & "</Protezione>"
        temp &= "</Testata>"
        ' The editor text goes last and verbatim, inside the Istruzioni tag.
        temp &= "<Istruzioni>" & fctbCodice.Text & "</Istruzioni>"
        temp &= "</Voce>"
        Return temp
    End Function
    ''' <summary>
    ''' Fills the header controls and the editor from a string produced by creaFiledaEsportare,
    ''' looking each value up by tag name through xmlExtractorData.
    ''' </summary>
    Public Sub importaDaFile(temp As String)
        txtDescrizione.Text = xmlExtractorData(temp, "Descrizione")
        cmbTipo.SelectedValue = xmlExtractorData(temp, "Tipo")
        cmbINPS.SelectedValue = xmlExtractorData(temp, "INPS")
        cmbIRPEF.SelectedValue = xmlExtractorData(temp, "IRPE")
        cmbTFR.SelectedValue = xmlExtractorData(temp, "TFR")

        ' The qualification mask is expanded through its binary text, not through And. For
        ' example, 5 becomes "101", padded to "000000101".
        Dim valIntero As Integer = xmlExtractorData(temp, "qualifiche")
        Dim ElenWork As String
        ElenWork = Convert.ToString(valIntero, 2)
        ' Padding to nine characters puts bit i at index 8 - i, the rightmost character being bit
        ' 0.
        ElenWork = ElenWork.PadLeft(9, "0")
        For i = 0 To 8
            ' With "000000101", i = 0 reads index 8 ("1", checked), i = 1 reads index 7 ("0") and
            ' i = 2 reads index 6 ("1").
            If ElenWork.Substring(8 - i, 1) = 1 Then
                clbQualifiche.SetItemChecked(i, True)
            Else
                clbQualifiche.SetItemChecked(i, False)
            End If
        Next

        ' Same expansion over four characters for the inhibition mask, so bit i sits at index 3 -
        ' i.
        valIntero = xmlExtractorData(temp, "inibizioni")
        ElenWork = Convert.ToString(valIntero, 2)
        ElenWork = ElenWork.PadLeft(4, "0")
        For i = 0 To 3
            If ElenWork.Substring(3 - i, 1) = 1 Then
                clbInibizioni.SetItemChecked(i, True)
            Else
                clbInibizioni.SetItemChecked(i, False)
            End If
        Next


        ' The exported flags are 1/0, so only 1 checks the item.
        If xmlExtractorData(temp, "Stdc") = 1 Then
            clbVarie.SetItemChecked(0, True)
        Else
            clbVarie.SetItemChecked(0, False)
        End If
        If xmlExtractorData(temp, "STCe") = 1 Then
            clbVarie.SetItemChecked(1, True)
        Else
            clbVarie.SetItemChecked(1, False)
        End If
        If xmlExtractorData(temp, "STBo") = 1 Then
            clbVarie.SetItemChecked(2, True)
        Else
            clbVarie.SetItemChecked(2, False)
        End If
        If xmlExtractorData(temp, "Prot") = 1 Then
            clbVarie.SetItemChecked(3, True)
        Else
            clbVarie.SetItemChecked(3, False)
        End If

        cmbDP1201.SelectedValue = xmlExtractorData(temp, "D201")
        cmbDP1202.SelectedValue = xmlExtractorData(temp, "D202")
        cmbDP1203.SelectedValue = xmlExtractorData(temp, "D203")
        cmbDP1204.SelectedValue = xmlExtractorData(temp, "D204")
        cmbDP1205.SelectedValue = xmlExtractorData(temp, "D205")
        cmbDP1206.SelectedValue = xmlExtractorData(temp, "D206")
        cmbDP1207.SelectedValue = xmlExtractorData(temp, "D207")
        cmbDP1208.SelectedValue = xmlExtractorData(temp, "D208")
        cmbDP1209.SelectedValue = xmlExtractorData(temp, "D209")
        cmbDP1210.SelectedValue = xmlExtractorData(temp, "D210")

        ' The date text is placed as exported; creaFiledaEsportare later parses it back with
        ' CDate.
        txtDataUltimaMod.Text = xmlExtractorData(temp, "Modificata")
        txtUtenteUltimaMod.Text = xmlExtractorData(temp, "Utente")
        ' The tag holds the number written by convertiTipoModifica; it is shown as its label, as in
        ' aggiornaTestata, so that convertiTipoModifica reads it back.
        txtTipoMod.Text = Choose(Val(xmlExtractorData(temp, "T_Modifica")) + 1, "Manuale", "Duplica", "Sostituzione")
        txtEroganteOrigine.Text = xmlExtractorData(temp, "Origine")

        txtAnnotazioni.Text = xmlExtractorData(temp, "Annotazioni")
        txtProtezione.Text = xmlExtractorData(temp, "Protezione")

        fctbCodice.Text = xmlExtractorData(temp, "Istruzioni")
    End Sub

    ''' <summary>
    ''' Updates the status bar label from two sources: the editor text against TestoOriginale, and
    ''' the testataChanged flag.
    ''' </summary>
    Sub valutazioneModifiche()
        ' The trailing vbNewLine is part of the comparison, so the same text without it still
        ' reads as changed.
        If Not (fctbCodice.Text = TestoOriginale & vbNewLine) Or testataChanged Then
            ts_sincroDB.Text = "Non sincronizzato"
        Else
            ts_sincroDB.Text = "Sincronizzato con il database"
        End If
    End Sub

    ''' <summary>
    ''' Writes only the editor text, not the header, to a text file the user picks.
    ''' </summary>
    Public Sub saveFile()
        Dim fdlg As SaveFileDialog = New SaveFileDialog()
        fdlg.InitialDirectory = System.Environment.CurrentDirectory
        fdlg.Filter = "TXT (*.txt)|*.TXT"

        If (fdlg.ShowDialog(Me) = DialogResult.OK) Then
            Dim file As String
            Dim filename As String = fdlg.FileName
            file = fdlg.FileName
            Try
                ' Removes any existing file before writing. If the delete fails, the error is
                ' swallowed.
                IO.File.Delete(file)
            Catch
                ' Eccezioni di I/O potrebbero essere ignorate qui.
            End Try

            ' The writer opens in append mode. After a successful delete this produces a fresh
            ' file; otherwise the text is added after the old content. WriteLine adds a trailing
            ' newline.
            Dim sw As New System.IO.StreamWriter(file, True)
            sw.WriteLine(fctbCodice.Text)
            sw.Close()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the editor text with the contents of a chosen text file and leaves the header
    ''' untouched.
    ''' </summary>
    Public Sub openFile()

        ' Cleared for the whole load, and set back to True at the end even when the dialog is
        ' cancelled or the read fails.
        textReady = False

        Dim MyStream As System.IO.Stream
        Dim OpenFileDialog1 As New OpenFileDialog
        MyStream = Nothing

        OpenFileDialog1.Filter = "TXT (*.txt)|*.txt"
        OpenFileDialog1.Title = "Select a text File"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                Try
                    ' The opened stream only confirms the file can be opened. The text itself is
                    ' read again by name through ReadAllText, and the stream is closed in the
                    ' Finally block.
                    MyStream = OpenFileDialog1.OpenFile
                    If (MyStream IsNot Nothing) Then
                        fctbCodice.Text = My.Computer.FileSystem.ReadAllText(OpenFileDialog1.FileName)
                    End If
                Catch ex As Exception
                    MsgBox("Impossibile leggere il file dal disco. Errore: " & ex.Message, MsgBoxStyle.Critical)
                End Try

            Finally

                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If (MyStream IsNot Nothing) Then
                    MyStream.Close()
                End If
            End Try
        End If

        ' Reached on every path, including cancel, because both exceptions are handled above.
        textReady = True
    End Sub
    ''' <summary>
    ''' When the form closes, re-enables the GF button on SistemaElaborazione and then calls
    ''' ConnectionCloseDB.
    ''' </summary>
    Private Sub GestioneFormule_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        SistemaElaborazione.btnGF.Enabled = True

        Call ConnectionCloseDB()
    End Sub
End Class
