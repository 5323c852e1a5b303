Imports Ionic.Zip

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Unique random folder under the temp path; every test file and backup target is created
    ''' inside it, and Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As New kopia_zapasowa.Form1()

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' The form is shown because Button.PerformClick raises Click only on a button that can be
        ' selected, which needs a visible, enabled control.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(dir, True)
    End Sub

    ' Clicks the button and hands the dialog that it opens to answer; returns whether one opened.
    Private Shared Function ClickAndAnswer(button As Button, answer As Action(Of Form)) As Boolean
        ' Flag written from the timer handler and read after the click returns; it stays False if
        ' no dialog appears before PerformClick finishes.
        Dim opened = False
        ' The timer ticks on the UI thread, and the dialog's modal message loop keeps delivering
        ' ticks while PerformClick is blocked inside the button's handler.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' The most recently opened form is taken as the candidate
                                       ' dialog; while it is still the button's own form, nothing
                                       ' has opened yet.
                                       Dim last = Application.OpenForms(Application.OpenForms.Count - 1)
                                       If last IsNot button.FindForm() Then
                                           ' Stopped before answering so the answer runs once,
                                           ' even if dismissing the dialog takes longer than one
                                           ' interval.
                                           timer.Stop()
                                           opened = True
                                           answer(last)
                                       End If
                                   End Sub
            timer.Start()
            button.PerformClick()
        End Using
        Return opened
    End Function

    ''' <summary>
    ''' Depth-first search in the order of each Controls collection; the first match wins and
    ''' Nothing is returned when no descendant matches.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(parent As Control, match As Func(Of T, Boolean)) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso match(child) Then Return child
            Dim found = Find(child, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Sub ClickOn(dialog As Form, text As String)
        ' Removing "&" lets "&Open" match "Open"; if no button matches, the call on Nothing throws
        ' and the test fails.
        Find(Of Button)(dialog, Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    Private Function MakeFile(name As String) As String
        Dim filePath = Path.Combine(dir, name)
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        File.WriteAllText(filePath, name)
        Return filePath
    End Function

    Private Sub AddFile(filePath As String)
        ClickAndAnswer(form.Dodaj_plik, Sub(dialog)
                                            ' The file-name box is found by position: the ComboBox
                                            ' whose Top is within 10 pixels of the label whose
                                            ' text starts with "File name".
                                            Dim label = Find(Of Label)(dialog, Function(l) l.Text.StartsWith("File name"))
                                            Find(Of ComboBox)(dialog, Function(c) Math.Abs(c.Top - label.Top) < 10).Text = filePath
                                            ClickOn(dialog, "Open")
                                        End Sub)
    End Sub

    Private Sub ChooseFolder(button As Button, dialog As FolderBrowserDialog, folder As String)
        ' The path is set on the form's own dialog before the click, so pressing OK accepts that
        ' folder as the choice.
        dialog.SelectedPath = folder
        ClickAndAnswer(button, Sub(d) ClickOn(d, "OK"))
    End Sub

    Private Function ChooseTarget() As String
        ' CreateDirectory also succeeds when the folder already exists and returns its full path.
        Dim target = Directory.CreateDirectory(Path.Combine(dir, "cel")).FullName
        ChooseFolder(form.Dodaj_folder_docelowy, form.FolderDocelowy, target)
        Return target
    End Function

    ' Makes the backup into a chosen target folder and returns the archive's path.
    Private Function Backup() As String
        Dim target = ChooseTarget()
        ' Wykonaj_kopie stays disabled until a target is chosen, so ChooseTarget must run first;
        ' PerformClick returns only after the handler ends, so the archive already exists.
        form.Wykonaj_kopie.PerformClick()
        ' The expected archive name is the current date as two-digit day, two-digit month and
        ' four-digit year, plus ".zip".
        Return Path.Combine(target, Date.Now.ToString("dd-MM-yyyy") & ".zip")
    End Function

    Private Shared Function Entries(archive As String) As String()
        Using zip = ZipFile.Read(archive)
            ' Directory entries are dropped and names sorted, so assertions do not depend on
            ' archive order; for example, "Zdjecia/sub/y.txt" sorts before "Zdjecia/x.jpg".
            Return zip.Entries.Where(Function(e) Not e.IsDirectory).Select(Function(e) e.FileName).OrderBy(Function(n) n).ToArray()
        End Using
    End Function

    Private Function ListedPaths() As String()
        Return form.Lista_plikow.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub DodajPlikListsTheFileAndBacksItUpUnencrypted()
        Dim plik = MakeFile("a.txt")
        AddFile(plik)
        Assert.Equal({plik}, ListedPaths())
        Using zip = ZipFile.Read(Backup())
            ' A single added file is stored under the "pliki/" folder; with no password set, it is
            ' not encrypted.
            Assert.Equal({"pliki/a.txt"}, zip.Entries.Select(Function(e) e.FileName))
            Assert.False(zip(0).UsesEncryption)
        End Using
    End Sub

    <Fact>
    Public Sub DodajFolderBacksUpTheFolderUnderItsOwnName()
        MakeFile(Path.Combine("home", "Zdjecia", "x.jpg"))
        MakeFile(Path.Combine("home", "Zdjecia", "sub", "y.txt"))
        Dim folder = Path.Combine(dir, "home", "Zdjecia")
        ChooseFolder(form.Dodaj_Folder, form.DodajFolder, folder)
        Assert.Equal({folder}, ListedPaths())
        ' Only the folder's last segment becomes the archive folder, and subfolders are kept below
        ' it.
        Assert.Equal({"Zdjecia/sub/y.txt", "Zdjecia/x.jpg"}, Entries(Backup()))
    End Sub

    <Fact>
    Public Sub UsunRemovesSelectedEntriesFromListAndBackup()
        Dim a = MakeFile("a.txt"), b = MakeFile("b.txt"), c = MakeFile("c.txt")
        AddFile(a)
        AddFile(b)
        AddFile(c)
        form.Lista_plikow.Items(0).Selected = True
        form.Lista_plikow.Items(2).Selected = True
        form.Usun.PerformClick()
        ' Selecting items 0 and 2 before clicking Usun removes a and c, leaving only b.
        Assert.Equal({b}, ListedPaths())
        Assert.Equal({"pliki/b.txt"}, Entries(Backup()))
    End Sub

    <Fact>
    Public Sub FolderDocelowyShowsThePathAndEnablesBackup()
        Assert.False(form.Wykonaj_kopie.Enabled)
        ChooseFolder(form.Dodaj_folder_docelowy, form.FolderDocelowy, dir)
        Assert.Equal(dir, form.Scieszka_folderu_docelowego.Text)
        Assert.True(form.Wykonaj_kopie.Enabled)
    End Sub

    <Fact>
    Public Sub WykonajKopieEncryptsWithPasswordAndSkipsMissingPaths()
        Dim kept = MakeFile("kept.txt"), gone = MakeFile("gone.txt")
        AddFile(kept)
        AddFile(gone)
        ' The deleted file stays on the list but must be skipped, leaving exactly one entry.
        File.Delete(gone)
        form.haslo.Text = "tajne"
        Using zip = ZipFile.Read(Backup())
            Dim entry = Assert.Single(zip.Entries)
            Assert.Equal("pliki/kept.txt", entry.FileName)
            Assert.Equal(EncryptionAlgorithm.WinZipAes256, entry.Encryption)
            Using stream As New MemoryStream()
                entry.ExtractWithPassword(stream, "tajne")
                ' MakeFile writes each file's own name as its content, so decrypting with the
                ' password must give back "kept.txt".
                Assert.Equal("kept.txt", Text.Encoding.UTF8.GetString(stream.ToArray()))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub WykonajKopieKeepsSameNamedFilesAndFoldersApart()
        Dim a = MakeFile("a.txt"), innyA = MakeFile(Path.Combine("inny", "a.txt"))
        MakeFile(Path.Combine("x", "Zdjecia", "z.jpg"))
        MakeFile(Path.Combine("y", "Zdjecia", "z.jpg"))
        AddFile(a)
        AddFile(innyA)
        AddFile(a)
        ChooseFolder(form.Dodaj_Folder, form.DodajFolder, Path.Combine(dir, "x", "Zdjecia"))
        ChooseFolder(form.Dodaj_Folder, form.DodajFolder, Path.Combine(dir, "y", "Zdjecia"))
        ' Adding a.txt twice still yields one entry; a different a.txt goes to "pliki (2)", and
        ' the second Zdjecia folder goes to "Zdjecia (2)".
        Assert.Equal({"pliki (2)/a.txt", "pliki/a.txt", "Zdjecia (2)/z.jpg", "Zdjecia/z.jpg"}, Entries(Backup()))
    End Sub

    <Fact>
    Public Sub WykonajKopieShowsMessageWhenTheArchiveCannotBeWritten()
        AddFile(MakeFile("a.txt"))
        ' The target is deleted after it is chosen, so writing the archive fails and a message box
        ' must appear and be closed with OK.
        Directory.Delete(ChooseTarget())
        Assert.True(ClickAndAnswer(form.Wykonaj_kopie, Sub(box) ClickOn(box, "OK")))
    End Sub

    <Fact>
    Public Sub WykonajKopieWithEmptyListShowsMessageAndWritesNothing()
        Dim target = ChooseTarget()
        Assert.True(ClickAndAnswer(form.Wykonaj_kopie, Sub(box) ClickOn(box, "OK")))
        ' With an empty list, a message is shown and nothing is written to the target.
        Assert.Empty(Directory.GetFiles(target))
    End Sub
End Class

''' <summary>
''' Runs the application's startup through MyApplication.Run, which blocks in the message loop until
''' a timer tick records whether the single Form1 is visible and closes it.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartOpensForm1AsMainWindow()
        Dim app As New kopia_zapasowa.My.MyApplication()
        Dim shown = False
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Dim main = Assert.Single(Application.OpenForms.OfType(Of kopia_zapasowa.Form1)())
                                   shown = main.Visible
                                   main.Close()
                               End Sub
        timer.Start()
        app.Run(New String() {})
        Assert.True(shown)
    End Sub
End Class
