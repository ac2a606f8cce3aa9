''' <summary>
''' Decides whether the program runs as a demo by comparing an unlock code stored in a text file
''' with one computed from this machine. VerificaCodiceUtente drives the sequence:
''' IndiceNomeProgramma picks an index from the running program's name, LeggeInCartellaRiservata
''' reads the stored code on that line of StartCod.txt, LeggeIdDisco builds a ten-character hardware
''' code, and CreaCodice turns that hardware code and the index into the expected code. The hardware
''' code passes between them through the text of frmCodice's lbHardWare label, so LeggeIdDisco must
''' run before CreaCodice. The module fields hold the stored code, the computed code and the
''' resulting demo flag.
''' </summary>
Module FunzioniCodice

    ''' <summary>
    ''' Code read from StartCod.txt, or "RIGO RISERVATO" when the file is missing or the line still
    ''' holds its placeholder.
    ''' </summary>
    Public CodiceFile As String
    ''' <summary>
    ''' Expected code for this machine, with a dash inserted after its third character.
    ''' </summary>
    Public CodiceCreato As String
    ''' <summary>
    ''' True whenever the stored code differs from the computed one, including when nothing has been
    ''' stored yet.
    ''' </summary>
    Public VersioneDemo As Boolean

    Private Declare Function GetComputerName Lib "KERNEL32" _
    Alias "GetComputerNameA" (ByVal lpBuffer As String, _
    ByVal nSize As Long) As Long


    ' GET VOLUME SERIAL NUMBER EXAMPLE
    Private Declare Function GetVolumeInformation Lib "kernel32.dll" Alias _
                                             "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal ByVallpVolumeNameBuffer As String, _
                                             ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, _
                                             ByVal lpMaximumComponentLength As Integer, ByVal lpFileSystemFlags As Integer, _
                                             ByVal lpFileSystemNameBuffer As String, ByVal ByValnFileSystemNameSize As Integer) As Integer

    Public Sub VerificaCodiceUtente(Optional Flag As Boolean = True)

        Dim Index As Int16
        Dim CodDef As String

        IndiceNomeProgramma(CodDef, Index)
        Dim PosizioneCodice As Int16

        PosizioneCodice = Index
        LeggeInCartellaRiservata(PosizioneCodice, "")
        LeggeIdDisco()
        CodDef = ""
        CreaCodice(CodDef, Index)
        ' The dash makes the computed code comparable with a stored code typed in the form
        ' "abc-...".
        CodiceCreato = CodDef.Insert(3, "-")
        ' A False Flag shows the code dialog before the comparison, so a code saved there is
        ' already in CodiceFile.
        If Not Flag Then
            frmCodice.DefInstance.ShowDialog()
        End If
        VersioneDemo = CodiceFile <> CodiceCreato

    End Sub

    Private Sub ElaboraNomeHD(ByRef A As String)

        ' An empty name is left empty, so the caller falls back to the volume serial.
        If A = "" Then Exit Sub
        Dim SegnoCor As String
        Dim NewBuffer As String = ""
        Dim S As Int16
        Dim CodDec As Double

        For S = 0 To A.Length - 1
            SegnoCor = A.Substring(S, 1)
            ' Keeps only digits 1 to 9; zeros and every other character are dropped.
            If Asc(SegnoCor) >= 49 And Asc(SegnoCor) <= 57 Then
                NewBuffer = NewBuffer & SegnoCor
            End If
        Next S

        For S = 1 To Len(NewBuffer)
            ' Each digit d at position S adds (S + d) * S * 348.52456789; for digits "12" this is
            ' 2 * 348.52... + 8 * 348.52..., which is 3485.2456789 in exact arithmetic.
            CodDec = CodDec + (((S + Val(Mid(NewBuffer, S, 1))) * S) * 348.52456789)
        Next S

        NewBuffer = CodDec.ToString
        ' Normalises a comma decimal separator from the current culture so InStr can find the
        ' point.
        NewBuffer = Replace(NewBuffer, ",", ".")
        S = InStr(NewBuffer, ".")

        If S = 0 Then
            A = Right(NewBuffer, 5)
            SegnoCor = ""
        Else
            ' With a decimal part, the result is the last four integer digits plus the last four
            ' decimal digits; for 3485.2456789 that gives "3485" & "6789", reversed to "98765843".
            A = Left(NewBuffer, S - 1)
            SegnoCor = Mid(NewBuffer, S + 1)
            A = Right(A, 4)
            SegnoCor = Right(SegnoCor, 4)
        End If

        A = StrReverse(A & SegnoCor)

    End Sub

    Private Sub LeggeIdDisco()

        Dim CodHD As String
        Dim CodDec As String
        Dim Lettera As String
        Dim DecLetteraVal As Int16

        CodHD = ""
        ' Abs removes the sign that a serial above the signed Integer range comes back with.
        CodDec = Math.Abs(GetSerialNumber("hd"))
        GetVersionFromRegistry(CodHD)
        ElaboraNomeHD(CodHD)

        DecLetteraVal = 65
        ' A registry-derived name wins over the volume serial, and the letter base moves from "A"
        ' to "M" to mark which source was used.
        If CodHD <> "" Then
            CodDec = CodHD
            DecLetteraVal = 77
        End If

        ' Short numbers are stretched by repeated multiplication by 3.45 until they have at least
        ' nine digits.
        Do While CodDec.Length < 9
            CodDec = Int(Val(CodDec) * 3.45).ToString
        Loop

        ' The second digit offsets the base letter, giving A to J or M to V; the replacements
        ' below keep I, J, O, U and V out of the code.
        Lettera = Chr(DecLetteraVal + Val(Mid(CodDec, 2, 1)))
        If Lettera = "I" Then Lettera = "K"
        If Lettera = "J" Then Lettera = "L"
        If Lettera = "O" Then Lettera = "X"
        If Lettera = "U" Then Lettera = "Y"
        If Lettera = "V" Then Lettera = "Z"

        CodDec = CodDec.Substring(0, 9)
        ' Result is nine digits with the letter at index 3, for example "123K456789".
        CodDec = CodDec.Insert(3, Lettera)

        frmCodice.DefInstance.lbHardWare.Text = CodDec
        CodiceUtente = CodDec

    End Sub

    Private Sub GetVersionFromRegistry(ByRef NomeHD As String)
        Dim DriveName As String = ""

        Dim Arr(1) As String
        Arr(0) = "SYSTEM\CurrentControlSet\Enum\IDE\"
        Arr(1) = "SYSTEM\CurrentControlSet\Enum\SCSI\"

        ' The loop starts at 1, so only the second path in Arr is read.
        For I As Int16 = 1 To Arr.Length - 1

            Using regKey As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, _
                Microsoft.Win32.RegistryView.Default).OpenSubKey(Arr(I))
                Try
                    ' Uses the first subkey whose name starts with "DISK" in any case and returns
                    ' on its first child, giving "FriendlyName\DiskKeyChildKey"; a DISK key with
                    ' no children lets the search continue.
                    For Each strSubKey As String In regKey.GetSubKeyNames()
                        If strSubKey.ToUpper.StartsWith("DISK") Then

                            DriveName = strSubKey.Substring(4)
                            Using regKey2 As Microsoft.Win32.RegistryKey = _
                                Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, _
                                Microsoft.Win32.RegistryView.Default).OpenSubKey(Arr(I) & strSubKey)
                                Dim S2 As String
                                For Each S2 In regKey2.GetSubKeyNames()
                                    Dim sk2 As Microsoft.Win32.RegistryKey = regKey2.OpenSubKey(S2)
                                    DriveName = sk2.GetValue("FriendlyName", "")
                                    NomeHD = DriveName & "\" & strSubKey & S2
                                    Exit Sub
                                Next
                            End Using
                        End If
                    Next
                Catch ex As Exception
                End Try

            End Using
        Next

    End Sub

    Public Sub CreaCodice(ByRef NuovoCod As String, ByVal Index As Int16)

        Dim I As Int16
        Dim MaxRiga As Int16 = 8
        Dim CodHD As String
        Dim VcodHD(8) As String
        Dim CheckLen As Int16
        Dim CodEl As String
        Dim Codice_3 As String
        Dim IndCod As Int16

        CodEl = ""
        Codice_3 = ""
        CodHD = ""
        Dim K As Int16
        Dim vCod(), ArrKappa() As Double
        Dim Ks As Double

        CodHD = frmCodice.DefInstance.lbHardWare.Text

        IndCod = 3
        ' A non-digit at index 3 is the inserted letter, so it is skipped and Ks becomes the nine
        ' digits alone.
        If CodHD.Substring(3, 1) <> "0" And Val(CodHD.Substring(3, 1)) = 0 Then IndCod = 4

        Ks = Val(CodHD.Substring(0, 3) & CodHD.Substring(IndCod))
        CodHD = ""


        '*********************** elaborazione K *****************
        Select Case Index
            Case 1 'CompWord
                Codice_3 = Int(Ks * 1.5).ToString
                ' The first index also reverses the digits of the scaled value.
                For K = Len(Codice_3) To 1 Step -1
                    CodHD = CodHD + Mid(Codice_3, K, 1)
                Next K
                Codice_3 = CodHD

            Case 2
                Codice_3 = Int(Ks * 1.23).ToString

            Case 3 'CompWord24
                Codice_3 = Int(Ks * 1.32).ToString

            Case 4
                Codice_3 = Int(Ks * 1.75).ToString

            Case 5
                Codice_3 = Int(Ks * 2.5).ToString

            Case 6
                Codice_3 = Int(Ks * 1.48).ToString
        End Select
        '********************************************************

        IndCod = Len(Codice_3)
        ReDim vCod(IndCod), ArrKappa(IndCod)

        ' An index outside 1 to 6 leaves Codice_3 empty, so the sub returns without touching
        ' NuovoCod.
        If IndCod = 0 Then Exit Sub
        For K = 1 To IndCod
            ' vCod holds the character code of each digit, 48 to 57.
            vCod(K) = Val(Format(Asc(Mid(Codice_3, K, 1)), ""))
        Next K

        For K = 1 To IndCod Step 2
            ' Odd positions scale by (K + 0.5)^2; for "5" at position 1, Int(53 * 2.25) gives 119.
            CodEl = CodEl & Format(Int(vCod(K) * (K + 0.5) ^ 2), "")
        Next K

        For K = 2 To IndCod Step 2
            ' Even positions scale by (K + 0.8)^3; for "5" at position 2, Int(53 * 21.952) gives
            ' 1163.
            CodEl = CodEl & Format(Int(vCod(K) * (K + 0.8) ^ 3), "")
        Next K


        ' Assigning the quotient to Int16 rounds it rather than truncating it.
        IndCod = Len(CodEl) / MaxRiga
        VcodHD(1) = Left(CodEl, IndCod)
        For I = 2 To MaxRiga
            ' From the second slice on, each start is one place later than a plain split, so the
            ' character right after the first slice is never used.
            VcodHD(I) = Mid(CodEl, (IndCod * (I - 1)) + 2, IndCod)
        Next I


        ' Slices are reassembled in the fixed order 3,5,8,1,7,2,6,4; the later Mid offsets all
        ' refer to this order.
        CodEl = VcodHD(3) & VcodHD(5) & VcodHD(8) & VcodHD(1) & VcodHD(7) & VcodHD(2) & VcodHD(6) & VcodHD(4)
        NuovoCod = CodEl
        ' Four check characters are taken from positions 2, 4, 7 and 12.
        Codice_3 = Mid(CodEl, 2, 1) & Mid(CodEl, 4, 1) & Mid(CodEl, 7, 1) & Mid(CodEl, 12, 1)

        CodEl = Mid(NuovoCod, 11, 3) & Left(VcodHD(7), 1) & Mid(NuovoCod, 4, 2)
        CodEl = CodEl & Mid(NuovoCod, 18, 1) & Right(VcodHD(5), 1) & Mid(NuovoCod, 21, 2)

        CheckLen = Int(Len(CodEl) / 2)
        ' Moves the right half to the front; "ABCDEFGHIJ" becomes "FGHIJABCDE".
        CodEl = Right(CodEl, CheckLen) & Left(CodEl, Len(CodEl) - CheckLen)

        NuovoCod = CodEl & Codice_3

    End Sub

    Public Sub CreaCartellaRiservata()
        Dim I, Fl As Int16
        Dim NomeFile As String
        NomeFile = IngObneNix & "StartCod.txt"
        Fl = FreeFile()
        ' An existing file is never overwritten, so stored codes survive later calls.
        If Not IO.File.Exists(NomeFile) Then
            FileOpen(Fl, NomeFile, OpenMode.Output)
            ' Writes a header line and ten 20-"x" placeholder lines, which
            ' LeggeInCartellaRiservata treats as empty slots.
            PrintLine(Fl, "righi riservati")
            For I = 1 To 10 ' LEGGE LE ISTRUZIONI
                PrintLine(Fl, New String("x", 20))
            Next I
            FileClose(Fl)
            CodiceFile = "RIGO RISERVATO"
        End If

    End Sub

    Public Sub LeggeInCartellaRiservata(ByVal I As Int16, ByRef NomeProg As String)

        Dim Fl As Int16
        Dim Riga() As String
        Dim MaxRot As Int16
        MaxRot = -1
        ReDim Riga(0)

        If Not IO.File.Exists(IngObneNix & "StartCod.Txt") Then
            CodiceFile = "RIGO RISERVATO"
            Exit Sub
        Else
            Fl = FreeFile()
            FileOpen(Fl, IngObneNix & "StartCod.Txt", OpenMode.Input)
        End If
        While Not EOF(Fl)
            MaxRot = MaxRot + 1
            ReDim Preserve Riga(MaxRot)
            Riga(MaxRot) = LineInput(Fl)
        End While

        FileClose(Fl)

        If NomeProg = "" Then
            If Riga(I).Contains(":") Then
                ' Only the text between the first and second colon is kept, trimmed.
                Riga(I) = Riga(I).Split(":")(1).Trim
            End If
            CodiceFile = Trim(Riga(I))
            If CodiceFile = New String("x", 20) Then
                If I = 3 Then
                    If Riga(1).Contains(":") Then
                        CodiceFile = Riga(1)
                        Exit Sub
                    End If
                End If
                CodiceFile = "RIGO RISERVATO"
                Exit Sub
            End If

        Else
            Riga(I) = NomeProg
            FileOpen(Fl, IngObneNix & "StartCod.Txt", OpenMode.Output)
            For I = 0 To UBound(Riga)
                PrintLine(Fl, Riga(I))
            Next
            FileClose(Fl)
        End If

    End Sub

    Public Function GetSerialNumber(ByVal T As String)
        Dim sn As Integer
        Dim nameSize As Integer = 255
        Dim driveName As String = Space(nameSize)
        Dim fileSystemName As String = Space(nameSize)
        ' Queries the volume of the drive the program started from, such as "C:\".
        Dim rootName As String = Application.StartupPath.Substring(0, 2) & "\"
        Dim ret As Integer = GetVolumeInformation(rootName, _
                                                  driveName, _
                                                  nameSize, _
                                                  sn, _
                                                  0, _
                                                  0, _
                                                  fileSystemName, _
                                                  nameSize)
        Select Case T
            Case "win"
                GetSerialNumber = driveName
                ' "win" returns the volume label cut at its first null character.
                ret = GetSerialNumber.IndexOf(Chr(0))
                GetSerialNumber = GetSerialNumber.Substring(0, ret)
            Case "hd"
                ' "hd" returns the serial as a signed Integer, which may be negative; any other T
                ' returns Nothing.
                Return sn
        End Select
    End Function

    Public Sub IndiceNomeProgramma(ByRef A As String, ByRef Index As Int16)

        Dim CodApp As String

        CodApp = FormAvvio.NomeProgetto
        ' Select Case takes the first matching case, so a name listed twice gets the earlier
        ' index; an unmatched name leaves A and Index unchanged.
        Select Case CodApp.ToLower
            Case "compword.exe", "compword24" ' ASSEGNA INDICE
                A = "CompWord"
                Index = 1

            Case "parcellecis", "parcelles12.exe", "parcelles14.exe", "parcelles17.exe", "compensidm140.exe" ' ASSEGNA INDICE
                A = "Parcelle"
                Index = 2
            Case "compword24" ' ASSEGNA INDICE
                A = "CompWord24"
                Index = 3
            Case "usi civici.exe" ' ASSEGNA INDICE
                A = "Usi Civici"
                Index = 4
            ' Entries from Prog are compared in lowercase, and their display name gains ".exe".
            Case Prog(0).ToLower
                A = Prog(0) & ".exe"
                Index = 5
            Case Prog(1).ToLower
                A = Prog(1) & ".exe"
                Index = 6
        End Select

    End Sub

End Module
