Imports SB_AdvCrypt.Encryption

Public Class Form1
    ''' <summary>
    ''' SBC does the RC2 file encryption and decryption, and createdFiles records every working file
    ''' this form writes so that closing the form deletes only those files.
    ''' </summary>
    Dim SBC As New SB_AdvCrypt.Encryption.FileOperations
    Dim inFileName As String
    Dim outFileName As String
    Dim copyfile As String
    Dim createdFiles As New List(Of String)

    ''' <summary>
    ''' The startup code sets this before the form is shown. When True, the save dialog filters for
    ''' .hms files, no output name is suggested after loading, and Load puts a script template in
    ''' the editor.
    ''' </summary>
    Public SupportScript As Boolean = False

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click

        'Browse for file

        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Try

            If OpenFileDialog1.FileName.Length > 0 Then
                tbInput.Text = OpenFileDialog1.FileName

                If OpenFileDialog1.FileName.EndsWith(".sbu") Then
                    inFileName = OpenFileDialog1.FileName
                    ' Substring drops the last three characters, so "C:\a\x.sbu" becomes "C:\a\x."
                    ' & "copy" = "C:\a\x.copy". Decryption reads this copy, so the original is
                    ' only read. Overwrite is True, so a copy left from an earlier run is
                    ' replaced.
                    copyfile = inFileName.Substring(0, inFileName.Length - 3) & "copy"
                    My.Computer.FileSystem.CopyFile(inFileName, copyfile, True)
                    createdFiles.Add(copyfile)
                    ' The decrypted text goes to a sibling ".dec" file, here "C:\a\x.dec". It is
                    ' read back with the system default encoding, which is the same encoding
                    ' btnSave_Click writes with.
                    outFileName = inFileName.Substring(0, inFileName.Length - 3) & "dec"
                    SBC.DecryptFileRC2(copyfile, outFileName, "<encryption-passphrase>")
                    createdFiles.Add(outFileName)

                    rtbFileData.Text = My.Computer.FileSystem.ReadAllText(outFileName, System.Text.Encoding.Default)

                ElseIf OpenFileDialog1.FileName.EndsWith(".hms") Then

                    ' This branch repeats the .sbu steps for support-script files.
                    inFileName = OpenFileDialog1.FileName
                    copyfile = inFileName.Substring(0, inFileName.Length - 3) & "copy"
                    My.Computer.FileSystem.CopyFile(inFileName, copyfile, True)
                    createdFiles.Add(copyfile)
                    outFileName = inFileName.Substring(0, inFileName.Length - 3) & "dec"
                    SBC.DecryptFileRC2(copyfile, outFileName, "<encryption-passphrase>")
                    createdFiles.Add(outFileName)

                    rtbFileData.Text = My.Computer.FileSystem.ReadAllText(outFileName, System.Text.Encoding.Default)

                Else
                    ' Any other extension is loaded as plain text with no decryption, so no
                    ' working files are created for it.
                    inFileName = OpenFileDialog1.FileName

                    rtbFileData.Text = My.Computer.FileSystem.ReadAllText(inFileName)

                End If

            End If

            If Not SupportScript Then
                ' Swapping ".sql" for ".sbu" suggests an encrypted output name, so "q.sql" becomes
                ' "q.sbu". If the path contains no ".sql", the output box gets the input path
                ' unchanged.
                tbOutput.Text = tbInput.Text.Replace(".sql", ".sbu")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If tbOutput.Text.Length > 0 Then
                outFileName = tbOutput.Text

                ' The edited text is staged in a ".tmp" file beside the output, so "x.sbu" becomes
                ' "x.tmp". It is encrypted into the output and then deleted.
                inFileName = outFileName.Substring(0, outFileName.Length - 3) & "tmp"

                My.Computer.FileSystem.WriteAllText(inFileName, rtbFileData.Text, False, System.Text.Encoding.Default)
                ' The file is recorded before encryption runs, so if EncryptFileRC2 throws and the
                ' delete is skipped, FormClosing can still remove it.
                createdFiles.Add(inFileName)

                SBC.EncryptFileRC2(inFileName, tbOutput.Text, "<encryption-passphrase>")

                My.Computer.FileSystem.DeleteFile(inFileName)


                MsgBox("Output file created at " & outFileName, vbOKOnly, "SB ADV Crypt")
            Else
                MsgBox("Output filename is required")
            End If

        Catch ex As Exception
            MsgBox("Failed to create Output Filename: " & ex.Message)

        End Try
    End Sub

    Private Sub btnOutputChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputChooser.Click


        If SupportScript Then
            SaveFileDialog1.Filter = "Support Script File | *.hms"
        Else
            SaveFileDialog1.Filter = "SB Crypted Files | *.sbu"
        End If

        'use SaveFileDialog1 to obtain path & output filename
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        If SaveFileDialog1.FileName.Length > 0 Then tbOutput.Text = SaveFileDialog1.FileName
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If tbOutput.Text.Length > 0 Then
            Try
                Dim pathname As String
                ' The directory is the text before the last separator. Only that folder is
                ' scanned, so working files created beside an input in another folder stay in
                ' place.
                pathname = tbOutput.Text.Substring(0, tbOutput.Text.LastIndexOf(IO.Path.DirectorySeparatorChar))

                'Delete the output files that this window created
                For Each filename As String In My.Computer.FileSystem.GetFiles(pathname)
                    ' A file is deleted only if this form created it and it ends in one of the
                    ' three working extensions. The match compares the full paths returned by
                    ' GetFiles.
                    If createdFiles.Contains(filename) AndAlso (filename.EndsWith(".dec") Or filename.EndsWith(".tmp") Or filename.EndsWith(".copy")) Then
                        My.Computer.FileSystem.DeleteFile(filename)
                    End If
                Next

            Catch ex As Exception
                MsgBox("Failed to remove Output Files or type (DEC; TMP; and/or COPY), these will have to be removed manually")
            End Try
        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If SupportScript Then
            rtbFileData.Text = "--**HMS SQL Script**--" & vbCrLf & vbCrLf & "--Add SQL Script HERE"

        End If

    End Sub
End Class
