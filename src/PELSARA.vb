' Builds a name for this machine, shows it on the form, then a background worker writes that name
' into a helpdesk batch file and runs the batch hidden. The name is the database named in the
' default-company file of the first of three InfoSql folders that has one, followed by an
' underscore and the machine name. _success is shared between the worker and its completion
' handler, which closes the application only after a successful run.
Imports System.Data.OleDb
Imports System.IO

Public Class PELSARA
    Public _success As Boolean
    Public NomeComputer As String
    Public Codice As String = "YOUR_CODE_HERE"
    Public FileAssistenza As String = "C:\pelsara\HelpDesk\AssistenzaPELSARA.bat"

    Private Sub PELSARA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _success = False
        AssegnaNomeCliente()
        Label2.Text = "Nome Computer: " & NomeComputer
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            Dim FileRead() As String = IO.File.ReadAllLines(FileAssistenza)
            ' Only the second line is changed, by replacing the {1} placeholder, so a file with
            ' fewer than two lines throws and is reported by the Catch. Once the batch has been
            ' rewritten, later runs find no placeholder and leave the name already written.
            FileRead(1) = Replace(FileRead(1), "{1}", NomeComputer)
            IO.File.WriteAllLines(FileAssistenza, FileRead)
            Dim myProcess As Process = New Process()
            Dim myProcessStartInfo As New ProcessStartInfo
            myProcessStartInfo.FileName = FileAssistenza
            myProcessStartInfo.WindowStyle = ProcessWindowStyle.Hidden
            myProcess.StartInfo = myProcessStartInfo
            myProcess.Start()
            ' Waiting here keeps the worker busy until the batch ends, so the completion handler
            ' does not close the application while the batch is still running.
            myProcess.WaitForExit()
            myProcess.Close()
            _success = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _success = False
            ' On failure the worker exits the application itself, so the completion handler skips
            ' its own exit.
            Application.Exit()
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If _success Then
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Each folder gets its own Try, so an error in one shows a message and moves on to the next
    ''' folder. GoTo Tronca skips the remaining folders once a name is found.
    ''' </summary>
    Private Sub AssegnaNomeCliente()
        NomeComputer = Environment.MachineName
        Try
            Dim SearchCampingChalet = "C:\PELSARA\InfoSql\ServerCamping\"
            If IO.Directory.Exists(SearchCampingChalet) Then
                'Assegno il nome del computer
                If File.Exists(SearchCampingChalet & "AziendaDefault.Txt") Then
                    ' The whole text of AziendaDefault.Txt is appended to the folder path to name
                    ' the file passed to NomeDatabase. If that file's database is Y and the
                    ' machine is PC01, the name becomes "Y_PC01".
                    Dim Database = NomeDatabase(SearchCampingChalet & LeggiAzienda(SearchCampingChalet & "AziendaDefault.Txt"))
                    NomeComputer = Database & "_" & Environment.MachineName
                    GoTo Tronca
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Try
            Dim SearchDataLinkSpiagge = "C:\PELSARA\InfoSql\DataLinkSpiagge\"
            If IO.Directory.Exists(SearchDataLinkSpiagge) Then
                'Assegno il nome del computer
                If File.Exists(SearchDataLinkSpiagge & "AziendaDefault.Txt") Then
                    Dim Database = NomeDatabase(SearchDataLinkSpiagge & LeggiAzienda(SearchDataLinkSpiagge & "AziendaDefault.Txt"))
                    NomeComputer = Database & "_" & Environment.MachineName
                    GoTo Tronca
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Try
            Dim Search = "C:\PELSARA\InfoSql\Server\"
            If IO.Directory.Exists(Search) Then
                'Assegno il nome del computer
                If File.Exists(Search & "AziendaDefault.Txt") Then
                    Dim Database = NomeDatabase(Search & LeggiAzienda(Search & "AziendaDefault.Txt"))
                    NomeComputer = Database & "_" & Environment.MachineName
                    GoTo Tronca
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

Tronca:
        ' The name is cut to its first 64 characters, so a 70-character result keeps 64.
        If NomeComputer.Length > 64 Then NomeComputer = NomeComputer.Substring(0, 64)
    End Sub

    Private Function LeggiAzienda(ByRef File As String) As String
        Dim Azienda As String = ""
        Try
            Dim sr As StreamReader = New StreamReader(File)
            Azienda = sr.ReadToEnd()
            sr.Close()
        Catch ex As Exception
            ' After the message, End stops the program at once, so the callers' Catch blocks never
            ' run for a read error.
            MessageBox.Show(ex.Message)
            End
        End Try
        Return Azienda
    End Function

    Private Function NomeDatabase(ByRef File As String) As String
        Dim _return As String = ""
        Try
            Dim connection As New System.Data.OleDb.OleDbConnection
            ' The connection is never opened; its Database value is read from the settings found
            ' through the File Name keyword.
            connection.ConnectionString = "File Name=" + File
            _return = connection.Database
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            End
        End Try
        Return _return
    End Function

End Class
