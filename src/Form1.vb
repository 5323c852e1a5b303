Imports System.IO
Imports System.IO.File
Imports Ionic.Zip

Public Class Form1

    Dim pliki As New List(Of String)

    'Dodanie pliku do listy kopii bezpieczeństwa
    Private Sub Dodaj_plik_Click(sender As Object, e As EventArgs) Handles Dodaj_plik.Click
        DodajPlik.Title = "Dodaj plik do listy kopii  bezpieczeństwa"
        DodajPlik.FileName = ""

        Try
            With DodajPlik
                If .ShowDialog = Windows.Forms.DialogResult.OK Then


                    Lista_plikow.Items.Add(.FileName)
                    pliki.Add(.FileName)


                End If
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    'Dodanie folderu do listy kopii bezpieczeństwa
    Private Sub Dodaj_Folder_Click(sender As Object, e As EventArgs) Handles Dodaj_Folder.Click

        Try
            With DodajFolder


                If DodajFolder.ShowDialog = Windows.Forms.DialogResult.OK Then

                    Lista_plikow.Items.Add(.SelectedPath)
                    pliki.Add(.SelectedPath)
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try


    End Sub

    'Usunięcie z listy zaznaczonych plików
    Private Sub Usun_Click(sender As Object, e As EventArgs) Handles Usun.Click

        For Each selected As ListViewItem In Lista_plikow.SelectedItems
            Lista_plikow.Items.Remove(selected)
        Next selected

        ' The list is rebuilt from the remaining items so it matches the visible list.
        pliki.Clear()

        For Each item In Lista_plikow.Items
            pliki.Add(item.text)
        Next


    End Sub


    Dim folderDocelowySciezka As String

    Private Sub Wykonaj_kopie_Click(sender As Object, e As EventArgs) Handles Wykonaj_kopie.Click

        Dim wersja As String = Format(Date.Now, "dd-MM-yyyy")
        Dim sciezkaArchiwum As String = folderDocelowySciezka + "\" + wersja + ".zip"

        If pliki.Count > 0 Then
            Try
            Using zip As New ZipFile()

                ' An empty box leaves the archive unencrypted. The password must be set before
                ' entries are added, because DotNetZip applies it only to entries added
                ' afterwards. Entries are encrypted with AES-256, not the weak legacy ZIP scheme.
                If haslo.Text <> "" Then
                    zip.Password = haslo.Text
                    zip.Encryption = EncryptionAlgorithm.WinZipAes256
                End If

                ' A path listed twice is stored once.
                For Each item As String In pliki.Distinct()

                    ' Paths that no longer exist on disk are skipped without a message.
                    If File.Exists(item) Then
                        ' All single files share the "pliki" folder; a file whose name is already
                        ' taken there goes into "pliki (2)", "pliki (3)"... so none replaces another.
                        zip.UpdateFile(item, WolnyKatalog(zip, "pliki", Path.GetFileName(item)))
                    ElseIf Directory.Exists(item) Then
                        ' A folder is stored under its last path segment, so "C:\Dane\Zdjecia"
                        ' becomes "Zdjecia" inside the archive, or "Zdjecia (2)"... when another
                        ' folder already took that name.
                        Dim nazwyPodkatalogow() = item.Split(Path.DirectorySeparatorChar)
                        zip.UpdateDirectory(item, WolnyKatalog(zip, nazwyPodkatalogow(nazwyPodkatalogow.Count - 1), ""))
                    End If

                Next
                zip.Save(sciezkaArchiwum)
            End Using
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            MsgBox("Nie dodałeś żadnych plików do listy")
        End If

    End Sub


    ' Returns the folder name inside the archive where the entry isn't taken yet: the name
    ' itself, or "name (2)", "name (3)"... An empty entry probes the folder itself.
    Private Function WolnyKatalog(zip As ZipFile, nazwa As String, wpis As String) As String
        Dim katalog As String = nazwa
        Dim numer As Integer = 1
        While zip.ContainsEntry(katalog + "/" + wpis)
            numer += 1
            katalog = nazwa & " (" & numer & ")"
        End While
        Return katalog
    End Function


    Private Sub Dodaj_folder_docelowy_Click(sender As Object, e As EventArgs) Handles Dodaj_folder_docelowy.Click

            Try
                With FolderDocelowy
                    If FolderDocelowy.ShowDialog = Windows.Forms.DialogResult.OK Then

                        Scieszka_folderu_docelowego.Text = FolderDocelowy.SelectedPath
                    folderDocelowySciezka = FolderDocelowy.SelectedPath
                    ' The backup button stays disabled until a target folder is chosen, so the
                    ' archive path always has a folder.
                    Wykonaj_kopie.Enabled = True
                End If
                End With

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

    End Sub

End Class
