Public Class frmInputTesto
  Dim Txt As TextBox
  Dim Pos As Rectangle = New Rectangle
  Dim GrV As DataGridView
  Dim CarInvio As Short = 0
  Dim CC As String
  Dim CnC As String
  Dim Salva As Control
  Dim Annulla As Control
  Dim MenoH As Short
  Private Sub frmInputTesto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' The width comes from the caller's rectangle; zero means it must be computed below.
    Dim W As Short = Pos.Width
    If Not TextBox1.ReadOnly Then
      CreaOggetto(frmSimboli, Me, 0, XLTesto.TipoColl.Riservato, 0, 0, 0, "LT", 1, 0)
      TextBox1.BringToFront()
      frmSimboli.Txt = TextBox1
      TextBox1.BringToFront()
      If W = 0 Then W = frmSimboli.Width + 20 + btnAnnulla.Width + btnOK.Width
    End If
    btnAnnulla.Visible = Not TextBox1.ReadOnly
    If W = 0 Then W = 500
    ' The cell stores line breaks as Chr(160), so they are turned back into real line breaks for
    ' editing; the OK handler reverses this.
    TextBox1.Text = ("" & GrV.CurrentCell.Value).Replace(Chr(160), vbCrLf)
    Dim L As New Label
    Dim T As String = ""
    Dim H As Short


    L.Font = TextBox1.Font
    ' The sample text is MaxLength letters with a space after every fifth, so the hidden label
    ' wraps at the text box width and its height gives the height the longest allowed text would
    ' need. For example, a MaxLength of 10 gives "AAAAA AAAAA ".
    For I As Short = 1 To TextBox1.MaxLength
      T &= "A"
      If I Mod 5 = 0 Then T &= " "
    Next
    Controls.Add(L)
    L.AutoSize = True
    L.Text = T
    L.Visible = False
    L.MaximumSize = New Point(TextBox1.Width - 20, 600)
    L.MinimumSize = New Point(TextBox1.Width, 0)
    H = L.Height
    If H > Pos.Height Then H = Pos.Height
    ' Height is set so the client area ends 10 pixels below the estimated text height, which is
    ' capped at the caller's height.
    Height = Height - ClientSize.Height + TextBox1.Top + H + 10
    ' A positive MenoH places the form above the given point instead of below it.
    If MenoH > 0 Then Pos.Y -= Height
    If Pos = Nothing Then
      CenterToParent()
    Else
      Location = New Point(Pos.X, Pos.Y)
      Width = W
    End If
  End Sub
  ' Assegna la griglia il cui rigo corrente è letto e riscritto, prima di ImpostaForm.
  Public WriteOnly Property ScavaliGriglia(ByVal G As DataGridView) As RichTextBox
    Set(ByVal value As RichTextBox)
      GrV = G
    End Set
  End Property
  'OPERAZIONI ALL'ATTIVAZIONE, PER PASSAGGI TRA MODALITà.
  Default Public WriteOnly Property ImpostaForm(ByVal G As DataGridView, ByVal C As String, ByVal P As Rectangle, Optional ByVal S As Control = Nothing, Optional ByVal A As Control = Nothing, Optional ByVal H As Short = 0) As Control
    Set(ByVal value As Control)
      Txt = value
      GrV = G
      Pos = P
      Salva = S
      Annulla = A
      MenoH = H
      Dim Parti() As String = C.Split(";")
      ' This keeps indexes 3 and 4 valid even when C has fewer fields.
      ReDim Preserve Parti(4)
      CarInvio = Val(Parti(3))
      TextBox1.ReadOnly = Val(Parti(4)) > 0 Or SoloLettura Or NoModifiche
      'PER FISARE IL MASSIMO DI CARATTERI AMMISSIBILE
      TextBox1.MaxLength = Val(C.Split(";")(2).Split("¨")(1))
      FormEdit.DatiCella = C
      FormEdit.CaratteriConsentiti(0, CC, CnC, "")
      If TextBox1.ReadOnly Then
        TextBox1.BackColor = SystemColors.Control
      End If
      End Set
    End Property
  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, btnAnnulla.Click
    ' Annulla only closes the form.
    If sender IsNot btnAnnulla Then
      Dim T As String = GrV.CurrentCell.Value
      Dim P As String = TextBox1.Text.Replace(vbCrLf, Chr(160))
      P = P.Trim
      ' Collapsing repeated separators drops empty lines. For example, "a", two line breaks and
      ' "b" become "a", one Chr(160) and "b".
      Do While P.Contains(Chr(160) & Chr(160))
        P = P.Replace(Chr(160) & Chr(160), Chr(160))
      Loop
      GrV.CurrentCell.Value = P
      Txt.Text = P
      ' Salva and Annulla are enabled only when the cell value actually changed.
      If T <> P Then
        If Not Salva Is Nothing Then Salva.Enabled = True
        If Not Annulla Is Nothing Then Annulla.Enabled = True
      End If
    End If
    Close() : Dispose()
  End Sub
  Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
    ' When the fourth field is zero, Enter is swallowed and no line break can be typed.
    If Not (CarInvio = 0 And e.KeyChar = Chr(13)) Then
       Return
    End If
    e.Handled = True
  End Sub

  Private Sub frmInputTesto_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    TextBox1.Focus()
    ' This clears any selection so existing text is not overwritten by typing.
    TextBox1.SelectionLength = 0
  End Sub
End Class
