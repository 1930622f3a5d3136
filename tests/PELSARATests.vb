' Each test runs PELSARA as the program does, in a fresh current directory where Mono finds the program's C:\ paths
' as names; the tests share this class, so they never run in parallel.
Public Class PELSARATests

    <Fact>
    Public Sub NamesThePCAfterTheMachineAndRunsTheScriptWithIt()
        Dim script = NewSite()
        Dim result = Run(script)
        Assert.True(result.Success)
        Assert.Equal("Nome Computer: " & Environment.MachineName, result.Shown)
        Assert.Contains("echo """ & Environment.MachineName & """", File.ReadAllLines(script)(1))
        ' The script writes its record after a second, so the record is there only if the program waited for it.
        Assert.Equal(Environment.MachineName, File.ReadAllText("record").Trim())
    End Sub

    <Fact>
    Public Sub AMissingScriptShowsItsErrorAndCloses()
        NewSite()
        Assert.False(Run("missing.bat", expectMessageBox:=True).Success)
    End Sub

    <Fact>
    Public Sub NamesThePCAfterTheServerCampingDataLink()
        Dim script = NewSite()
        AddDataLink("ServerCamping", "CampingRiva")
        Dim name = "CampingRiva_" & Environment.MachineName
        Assert.Equal("Nome Computer: " & name, Run(script).Shown)
        Assert.Equal(name, File.ReadAllText("record").Trim())
    End Sub

    <Fact>
    Public Sub TakesTheFirstFolderWithAziendaDefaultAndCutsTheNameTo64()
        ' ServerCamping wins over DataLinkSpiagge and Server.
        Dim script = NewSite()
        AddDataLink("Server", "Server")
        AddDataLink("DataLinkSpiagge", "Spiagge")
        AddDataLink("ServerCamping", "Camping")
        Assert.Equal("Camping_" & Environment.MachineName, Run(script).Name)

        ' A folder without AziendaDefault.Txt is passed over for the next.
        script = NewSite()
        Directory.CreateDirectory("C:\PELSARA\InfoSql\ServerCamping\")
        AddDataLink("DataLinkSpiagge", "Spiagge")
        Assert.Equal("Spiagge_" & Environment.MachineName, Run(script).Name)

        ' A name over 64 characters is cut to its first 64.
        script = NewSite()
        AddDataLink("Server", New String("S"c, 70))
        Assert.Equal(New String("S"c, 64), Run(script).Name)
    End Sub

    ' Makes a fresh temp folder the current directory and writes there an executable script whose second line,
    ' after a second, records the name it is given; returns the script's path.
    Private Shared Function NewSite() As String
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Directory.SetCurrentDirectory(folder)
        Dim script = Path.Combine(folder, "assistenza.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "sleep 1; echo ""{1}"" > """ & folder & "/record""" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        Return script
    End Function

    ' Lays out C:\PELSARA\InfoSql\<folder>\ with an AziendaDefault.Txt naming a data link to the catalog given.
    Private Shared Sub AddDataLink(folder As String, catalog As String)
        Dim site = "C:\PELSARA\InfoSql\" & folder & "\"
        Directory.CreateDirectory(site)
        File.WriteAllText(site & "AziendaDefault.Txt", "Azienda.udl")
        File.WriteAllText(site & "Azienda.udl", "[oledb]" & vbCrLf & "; Everything after this line is an OLE DB initstring" & vbCrLf &
                          "Provider=SQLOLEDB.1;Initial Catalog=" & catalog & ";Data Source=SRV01" & vbCrLf, Text.Encoding.Unicode)
    End Sub

    ' Runs PELSARA as the program does, in an AppDomain of its own: under Mono a form ended by Application.Exit from its
    ' worker leaves Windows Forms unfit for the next one in the same domain.
    Private Shared Function Run(script As String, Optional expectMessageBox As Boolean = False) As (Success As Boolean, Shown As String, Name As String)
        Dim domain = AppDomain.CreateDomain("PELSARA", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Dim result = CType(domain.CreateInstanceAndUnwrap(GetType(Runner).Assembly.FullName, GetType(Runner).FullName), Runner).Run(script, expectMessageBox)
        AppDomain.Unload(domain)
        Return result
    End Function
End Class

Public Class Runner
    Inherits MarshalByRefObject

    ' New PELSARA in Application.Run on an STA thread; returns _success, the text of Label2 and the name once it has
    ' closed.
    Public Function Run(script As String, expectMessageBox As Boolean) As (Success As Boolean, Shown As String, Name As String)
        Dim form As PELSARA = Nothing
        Dim label As Control = Nothing
        Dim ui As New Thread(Sub()
                                 form = New PELSARA With {.FileAssistenza = script}
                                 label = form.Controls("Label2")
                                 Application.Run(form)
                             End Sub) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        If expectMessageBox Then CloseMessageBox()
        Assert.True(ui.Join(TimeSpan.FromSeconds(60)), "PELSARA did not close")
        Return (form._success, label.Text, form.NomeComputer)
    End Function

    Private Sub CloseMessageBox()
        For i = 1 To 300
            Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
            If box IsNot Nothing Then
                box.Invoke(Sub() box.Close())
                Return
            End If
            Thread.Sleep(100)
        Next
        Assert.Fail("No message box was shown")
    End Sub
End Class
