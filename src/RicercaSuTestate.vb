''' <summary>
''' Builds a filter condition from the ten sign combo boxes when the search button is pressed,
''' raises it through E_Totalizzatori to any subscriber, then closes; the close button just closes
''' without raising anything.
''' </summary>
Public Class RicercaSuTestate

    Friend Event E_Totalizzatori(ByVal strData As String)

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click

        Me.Close()

    End Sub

    Private Sub btnRicerca_Click(sender As Object, e As EventArgs) Handles btnRicerca.Click

        Dim strData As String = ""

        ' SelectedIndex follows the designer item order: 0 is blank, 1 is "+" and 2 is "-"; blank
        ' or no selection (-1) adds nothing. Example: 1201 set to "+" and 1205 to "-" gives " AND
        ' D201 = '+' AND D205 = '-'".
        If cmbDP1201.SelectedIndex = 1 Then
            strData &= " AND D201 = '+'"
        ElseIf cmbDP1201.SelectedIndex = 2 Then
            strData &= " AND D201 = '-'"
        End If

        If cmbDP1202.SelectedIndex = 1 Then
            strData &= " AND D202 = '+'"
        ElseIf cmbDP1202.SelectedIndex = 2 Then
            strData &= " AND D202 = '-'"
        End If

        If cmbDP1203.SelectedIndex = 1 Then
            strData &= " AND D203 = '+'"
        ElseIf cmbDP1203.SelectedIndex = 2 Then
            strData &= " AND D203 = '-'"
        End If

        If cmbDP1204.SelectedIndex = 1 Then
            strData &= " AND D204 = '+'"
        ElseIf cmbDP1204.SelectedIndex = 2 Then
            strData &= " AND D204 = '-'"
        End If

        If cmbDP1205.SelectedIndex = 1 Then
            strData &= " AND D205 = '+'"
        ElseIf cmbDP1205.SelectedIndex = 2 Then
            strData &= " AND D205 = '-'"
        End If

        If cmbDP1206.SelectedIndex = 1 Then
            strData &= " AND D206 = '+'"
        ElseIf cmbDP1206.SelectedIndex = 2 Then
            strData &= " AND D206 = '-'"
        End If

        If cmbDP1207.SelectedIndex = 1 Then
            strData &= " AND D207 = '+'"
        ElseIf cmbDP1207.SelectedIndex = 2 Then
            strData &= " AND D207 = '-'"
        End If

        If cmbDP1208.SelectedIndex = 1 Then
            strData &= " AND D208 = '+'"
        ElseIf cmbDP1208.SelectedIndex = 2 Then
            strData &= " AND D208 = '-'"
        End If

        If cmbDP1209.SelectedIndex = 1 Then
            strData &= " AND D209 = '+'"
        ElseIf cmbDP1209.SelectedIndex = 2 Then
            strData &= " AND D209 = '-'"
        End If

        If cmbDP1210.SelectedIndex = 1 Then
            strData &= " AND D210 = '+'"
        ElseIf cmbDP1210.SelectedIndex = 2 Then
            strData &= " AND D210 = '-'"
        End If

        ' strData is either empty or made of whole clauses, so this test is always true, and the
        ' event also fires with an empty string when every box is blank.
        If Not strData = " AND " Then
            RaiseEvent E_Totalizzatori(strData)
        End If

        ' RaiseEvent runs subscribers synchronously, so they finish before the form closes.
        Me.Close()

    End Sub

End Class
