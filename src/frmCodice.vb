''' <summary>
''' Collects an activation code for the hardware key shown in lbHardWare. BtnOK1 passes that key
''' through FunzioniCodice.IndiceNomeProgramma and CreaCodice, then compares the result with the
''' dash-free text in BxUtente. On a match it stores the code in CodiceCreato and CodiceFile, hands
''' a formatted line to LeggeInCartellaRiservata and covers the form with a success message.
''' Otherwise it shows an error. A shared default instance gives callers one form to reach.
''' </summary>
Friend Class frmCodice
    Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		' An instance becomes the default only when none exists, and then only if DefInstance is
		' creating it or it is the application's start-up form.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' Any failure in the reflection check, such as an assembly with no entry point, is
				' ignored and leaves the default unset.
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmCodice
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmCodice
		Get
			' A new form replaces a missing or disposed one; the flag set around the constructor
			' makes that form register itself as the default.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmCodice()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmCodice)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

    Private SerialNum As Double

    Private Sub BtnOK0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnOK0.Click
        ' Label1 becomes visible only after a correct code, so closing before then leaves
        ' CodiceCreato empty.
        If Label1.Visible = False Then FunzioniCodice.CodiceCreato = ""
        ' Closed before it is disposed: Mono enables the forms under a dialog again only when the
        ' dialog closes.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub BtnOK1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnOK1.Click
        Dim Pos As Short
        Dim Chiave As String
        Dim IndProd As Short

        Chiave = Me.lbHardWare.Text
        FunzioniCodice.IndiceNomeProgramma(Chiave, IndProd)
        FunzioniCodice.CreaCodice(Chiave, IndProd)
        If Chiave = BxUtente.Text Then
            FunzioniCodice.CodiceCreato = Chiave
            FunzioniCodice.CodiceFile = Chiave
            FunzioniCodice.IndiceNomeProgramma(Chiave, Pos)
            ' If Chiave and CodiceFile are both "ABCDEFG", the line becomes "ABCDEFG: ABC-DEFG";
            ' CodiceFile needs at least three characters.
            Chiave = Chiave & ": " & FunzioniCodice.CodiceFile.Substring(0, 3) & "-" & FunzioniCodice.CodiceFile.Substring(3)
            FunzioniCodice.LeggeInCartellaRiservata(Pos, Chiave)

            Label1.Dock = DockStyle.Fill
            Chiave = "Installazione eseguita correttamente." & vbNewLine
            Chiave = Chiave & vbNewLine
            Chiave = Chiave & vbNewLine & "Laddove si dovesse riformattare l'Hard-Disk si consiglia di conservare questa cartella e di ricopiarla in ""C:\"" prima del riutilizzo del Programma."

            Label1.Text = Chiave
            Label1.Visible = True
            BtnOK0.Text = "Chiude"
        Else
            MsgBox("IL CODICE DIGITATO NON E' CORRETTO !")
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The key is copied before the site opens, and SetDataObject with True keeps it on the
        ' clipboard after the program exits.
        Clipboard.SetDataObject(lbHardWare.Text, True)
        System.Diagnostics.Process.Start("http://www.studio-tecnico.example")
    End Sub

    Private Sub BxUtente_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BxUtente.TextChanged
        Dim Chiave As String
        Chiave = BxUtente.Text
        Dim Cursore As Integer = BxUtente.SelectionStart
        ' Assigning Text raises TextChanged again; the second pass finds no dash and leaves the
        ' text unchanged, which ends the recursion. The caret stays where the typing was, less the
        ' dashes taken out.
        BxUtente.Text = Chiave.Replace("-", "")
        ' Typing "AB-" with the caret at 3 leaves "AB" and puts the caret at 3 - (3 - 2) = 2.
        BxUtente.SelectionStart = Cursore - (Chiave.Length - BxUtente.Text.Length)
    End Sub

    Private Sub frmCodice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Clipboard.SetDataObject(lbHardWare.Text, True)
    End Sub

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Dispose()
    End Sub

End Class
