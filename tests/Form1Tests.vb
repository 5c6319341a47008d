'Each job of Simple Encrypt, through Form1 as the program shows it, on files in a temporary folder
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each Fact, so each test gets its own random folder and its
    ''' own form, and Dispose clears both afterwards.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As New SimpleEncrypt.Form1

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The recursive delete removes whatever files the test left behind.
        Directory.Delete(dir, True)
    End Sub

    Private Function WriteFile(ByVal name As String, ByVal text As String) As String
        File.WriteAllText(Path.Combine(dir, name), text)
        Return Path.Combine(dir, name)
    End Function

    Private Function FileNames() As String()
        ' The names are sorted so that assertions can compare them against fixed alphabetical
        ' arrays.
        Return Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    'Runs the action on the shown form, accepting (or else closing) each file dialog or message box that it opens
    Private Sub Run(ByVal action As Action, Optional ByVal accept As Boolean = True)
        form.Show()
        ' The timer ticks on the UI thread. A modal window runs its own message loop, so Tick
        ' still fires while the action is blocked inside it.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each opened In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                                           If accept Then opened.AcceptButton.PerformClick() Else opened.Close()
                                       Next
                                   End Sub
            timer.Start()
            ' The action runs synchronously, and the Using block disposes the timer once it
            ' returns, so nothing is clicked afterwards.
            action()
        End Using
    End Sub

    Private Sub LoadFile(ByVal fileName As String)
        ' The dialog's file name is set in advance, so accepting the dialog picks this file.
        form.OpenFileDialog1.FileName = fileName
        Run(AddressOf form.btnLoad.PerformClick)
    End Sub

    Private Sub Save(ByVal output As String)
        form.tbOutput.Text = output
        Run(AddressOf form.btnSave.PerformClick)
    End Sub

    <Fact>
    Public Sub LoadSqlShowsItsTextAndNamesTheSbuOutputUnlessCancelled()
        LoadFile(WriteFile("update.sql", "SELECT 1;"))

        Assert.Equal("SELECT 1;", form.rtbFileData.Text)
        Assert.Equal(Path.Combine(dir, "update.sbu"), form.tbOutput.Text)

        form.rtbFileData.Text = "SELECT 2;"
        ' Here the dialog is closed instead of accepted, and the edited text must survive the
        ' cancel.
        Run(AddressOf form.btnLoad.PerformClick, False)
        Assert.Equal("SELECT 2;", form.rtbFileData.Text)
    End Sub

    <Fact>
    Public Sub SaveWritesTheTextEncryptedAndNothingWithoutOutputName()
        form.rtbFileData.Text = "SELECT 1;"
        Save(Path.Combine(dir, "update.sbu"))

        Dim saved As String = File.ReadAllText(Path.Combine(dir, "update.sbu"))
        Assert.True(saved.Length > 0)
        ' A non-empty file that lacks the plain text shows the contents were transformed.
        Assert.DoesNotContain("SELECT", saved)
        Assert.Equal({"update.sbu"}, FileNames())

        ' With an empty output name, the listing must still hold only the earlier file.
        Save("")
        Assert.Equal({"update.sbu"}, FileNames())
    End Sub

    <Fact>
    Public Sub LoadDecryptsSavedSbuAndHmsButNotPlainSbu()
        For Each name In {"update.sbu", "support.hms"}
            form.rtbFileData.Text = "SELECT 2;"
            Save(Path.Combine(dir, name))
            form.rtbFileData.Text = ""
            LoadFile(Path.Combine(dir, name))
            Assert.Equal("SELECT 2;", form.rtbFileData.Text)
        Next

        form.rtbFileData.Text = ""
        ' The file has the .sbu extension but plain contents, so it must not load as text.
        LoadFile(WriteFile("plain.sbu", "SELECT 3;"))
        Assert.Equal("", form.rtbFileData.Text)
    End Sub

    <Fact>
    Public Sub SupportScriptModeShowsTemplateAndOffersHms()
        form.SupportScript = True
        form.SaveFileDialog1.FileName = Path.Combine(dir, "support.hms")
        Run(AddressOf form.btnOutputChooser.PerformClick)

        Assert.StartsWith("--**HMS SQL Script**--", form.rtbFileData.Text)
        Assert.Contains("*.hms", form.SaveFileDialog1.Filter)
        Assert.Equal(Path.Combine(dir, "support.hms"), form.tbOutput.Text)
    End Sub

    <Fact>
    Public Sub ClosingRemovesOnlyTheDecCopyAndTmpFilesItMade()
        Save(Path.Combine(dir, "update.sbu"))
        LoadFile(Path.Combine(dir, "update.sbu"))
        WriteFile("notes.tmp", "")
        WriteFile("keep.sql", "")

        Run(AddressOf form.Close)
        ' A save followed by a load must leave no extra file. A .tmp file the form did not make
        ' survives the close.
        Assert.Equal({"keep.sql", "notes.tmp", "update.sbu"}, FileNames())
    End Sub

    <Fact>
    Public Sub WrongPassphraseDoesNotGiveBackTheText()
        Dim operations As New SB_AdvCrypt.Encryption.FileOperations
        Dim decrypted As String = Path.Combine(dir, "update.dec")
        ' This goes straight to FileOperations with no form involved.
        operations.EncryptFileRC2(WriteFile("update.tmp", "SELECT 4;"), Path.Combine(dir, "update.sbu"), "right")

        Try
            operations.DecryptFileRC2(Path.Combine(dir, "update.sbu"), decrypted, "wrong")
        Catch ex As Security.Cryptography.CryptographicException
        End Try
        ' The test passes whether decryption throws, writes nothing or writes other bytes. It
        ' fails only if the wrong passphrase recovers the text.
        Assert.False(File.Exists(decrypted) AndAlso File.ReadAllText(decrypted) = "SELECT 4;")
    End Sub
End Class
