Public Class frmEliminaVoce

    ''' <summary>
    ''' Number of the item being deleted, set once by the constructor and used by the query below
    ''' both to find references to it and to leave the item itself out of the results.
    ''' </summary>
    Dim codVo As Integer
    ''' <summary>
    ''' InitializeComponent runs before codVo is stored, so the controls exist before the Load
    ''' handler reads the number.
    ''' </summary>
    Public Sub New(ByVal cv As Integer)
        MyBase.New()
        'This call is required by the designer
        InitializeComponent()
        codVo = cv
    End Sub
    Private Sub EliminaVoce_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Finds rows in Z_SCaRi for the current CodE whose CoVo lies between 1 and MaxVoci, is not
        ' the item itself and also exists in Z_SCaTe, where any of the pairs DePa/Dein, OpP1/OpI1
        ' or OpP2/OpI2 points at codVo. 'RV' and 'VM' match the bare number, and 'VP' matches it
        ' with a suffix from .0 to .5. For codVo 12, that means '12' or '12.0' through '12.5'.
        Dim Query As String = "SELECT * FROM Z_SCaRi WHERE CodErogante = " & CodE & " AND CoVo >=1 AND Covo <=" & MaxVoci & " AND Covo <> " & codVo & " AND CoVo = ANY (SELECT CoVo FROM Z_SCaTe WHERE CodErogante = " & CodE & ") AND ((DePa = 'RV' AND Dein = '" & codVo & "') OR (OpP1 = 'RV' AND OpI1 = '" & codVo & "') OR (OpP2 = 'RV' AND OpI2 = '" & codVo & "') OR (DePa = 'VM' AND Dein = '" & codVo & "') OR (OpP1 = 'VM' AND OpI1 = '" & codVo & "') OR (OpP2 = 'VM' AND OpI2 = '" & codVo & "') OR (DePa = 'VP' AND Dein = '" & codVo & ".0') OR (OpP1 = 'VP' AND OpI1 = '" & codVo & ".0') OR (OpP2 = 'VP' AND OpI2 = '" & codVo & ".0') OR (DePa = 'VP' AND Dein = '" & codVo & ".1') OR (OpP1 = 'VP' AND OpI1 = '" & codVo & ".1') OR (OpP2 = 'VP' AND OpI2 = '" & codVo & ".1') OR (DePa = 'VP' AND Dein = '" & codVo & ".2') OR (OpP1 = 'VP' AND OpI1 = '" & codVo & ".2') OR (OpP2 = 'VP' AND OpI2 = '" & codVo & ".2') OR (DePa = 'VP' AND Dein = '" & codVo & ".3') OR (OpP1 = 'VP' AND OpI1 = '" & codVo & ".3') OR (OpP2 = 'VP' AND OpI2 = '" & codVo & ".3') OR (DePa = 'VP' AND Dein = '" & codVo & ".4') OR (OpP1 = 'VP' AND OpI1 = '" & codVo & ".4') OR (OpP2 = 'VP' AND OpI2 = '" & codVo & ".4') OR (DePa = 'VP' AND Dein = '" & codVo & ".5') OR (OpP1 = 'VP' AND OpI1 = '" & codVo & ".5') OR (OpP2 = 'VP' AND OpI2 = '" & codVo & ".5'))"
        Dim Dati(,) As Object = ExtractionDB(Query)
        ' With zero rows the loop is skipped and only the grid's header row remains.
        For i As Integer = 0 To Dati.GetLength(0) - 1
            ' Row 0 is the header (Rows.Count starts at 1), so data row i lands in grid row i + 1.
            fgRiferimenti.Rows.Add()
            ' Looks up the description (Devo) of the referring item by its CoVo, and the first
            ' cell of the result fills column 1.
            Dim Query1 As String = "SELECT Devo From Z_SCaTe WHERE CodErogante = " & CodE & "AND Covo = " & CInt(Dati(i, 1))
            ' Pads with zeros to three digits, e.g. 7 becomes "007". Column 2 gets four digits,
            ' e.g. 15 becomes "0015".
            fgRiferimenti(i + 1, 0) = Format(CInt(Dati(i, 1)), "000")
            fgRiferimenti(i + 1, 1) = ExtractionDB(Query1)(0, 0)
            fgRiferimenti(i + 1, 2) = Format(CInt(Dati(i, 2)), "0000")
            fgRiferimenti(i + 1, 3) = ConvertR(Dati, i)
        Next
        ' A grid with only the header row means nothing refers to the item, so the dialog shrinks
        ' to a fixed 419x160 and shows just the plain question. Otherwise the question is hidden,
        ' the warning icon is shown and the size is fixed at 767x397.
        If fgRiferimenti.Rows.Count = 1 Then
            Me.Size = New Size(419, 160)
            Me.MaximumSize = New Size(419, 160)
            Me.MinimumSize = New Size(419, 160)
            Label2.Visible = False
            Label4.Visible = False
            fgRiferimenti.Visible = False
        Else
            Label1.Visible = False
            PictureBox1.Image = My.Resources.warning
            Me.Size = New Size(767, 397)
            Me.MaximumSize = New Size(767, 397)
            Me.MinimumSize = New Size(767, 397)
        End If
    End Sub

    Private Sub btmSi_Click(sender As Object, e As EventArgs) Handles btmSi.Click
        ' The caller reads the outcome from the shared ritornoEliminaDialog: "Si", "No", or an
        ' item number from the grid.
        ritornoEliminaDialog = "Si"
        Me.Close()
    End Sub

    Private Sub btmNo_Click(sender As Object, e As EventArgs) Handles btmNo.Click
        ritornoEliminaDialog = "No"
        Me.Close()
    End Sub

    Private Sub fgRiferimenti_DoubleClick(sender As Object, e As EventArgs) Handles fgRiferimenti.DoubleClick
        ' MouseRow is the row under the pointer, 0 on the header and negative outside any row, so
        ' both are skipped. Column 0 holds the zero-padded number, so the caller gets, e.g., "007"
        ' instead of "Si" or "No".
        Dim Mur As Integer = fgRiferimenti.MouseRow
        If Mur < 1 Then Return
        ritornoEliminaDialog = CStr(fgRiferimenti(Mur, 0))
        Me.Close()
    End Sub
End Class
