' Builds a sound picker from embedded resources. On load it lists the sorted keys of the SUONI
' resource set in a drop-down. Each selection plays the matching sound and shows the image and
' text stored under the same key in the IMMAGINI and TESTI sets. Each set is read once and then
' reused from a cache.
Imports Ionic.Zip
Imports System.Resources
Imports System.Reflection
Imports System.Globalization
Imports System.IO
Imports System.Media
Public Class FormMain
    Private nomeProgetto As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
    ''' <summary>
    ''' Cache keyed by resx name, filled on first request by GetResxFiles.
    ''' </summary>
    Private resourceSets As New Dictionary(Of String, ResourceSet)

    Private Function GetResxFiles(ByVal nomeFileResx As String) As ResourceSet
        Dim resourceSet As ResourceSet = Nothing
        If resourceSets.TryGetValue(nomeFileResx, resourceSet) Then
            Return resourceSet
        End If
        Dim resourceManager As ResourceManager = New ResourceManager(nomeProgetto + "." + nomeFileResx, Assembly.GetExecutingAssembly())
        ' Reads only the invariant-culture resources, with no fallback to parent cultures.
        resourceSet = resourceManager.GetResourceSet(CultureInfo.InvariantCulture, True, False)
        resourceSets(nomeFileResx) = resourceSet
        Return resourceSet
    End Function

    Private Function GetResxFile(ByVal nomeFileResx As String, ByVal nomeRisorsa As String) As Object
        ' The True argument makes key lookup ignore case.
        Return GetResxFiles(nomeFileResx).GetObject(nomeRisorsa, True)
    End Function

    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim listaSuoni As New List(Of String)
        For Each suono As DictionaryEntry In GetResxFiles("SUONI")
            listaSuoni.Add(suono.Key)
        Next
        listaSuoni.Sort()
        With (cmb_suoni)
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.AddRange(listaSuoni.ToArray())
            ' Selecting index 0 raises SelectedIndexChanged, so the first sound plays at startup;
            ' an empty SUONI set makes this throw.
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub cmb_suoni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_suoni.SelectedIndexChanged
        Using player As New SoundPlayer()
            player.Stream = GetResxFile("SUONI", cmb_suoni.SelectedItem)
            player.Play()
        End Using
        pbx_img.Image = GetResxFile("IMMAGINI", cmb_suoni.SelectedItem)
        rtb_testo.Text = GetResxFile("TESTI", cmb_suoni.SelectedItem)
    End Sub

End Class
