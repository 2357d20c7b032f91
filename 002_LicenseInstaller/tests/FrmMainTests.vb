' LicenseInstaller's jobs, run from frmMain as My.Application creates it. The service's
' ProgramData\GarriNorService folder, three levels above the program's folder, is made here as
' the service's own setup would make it.
Public Class FrmMainTests
    Implements IDisposable

    Private ReadOnly Main As frmMain
    Private ReadOnly ServiceFolder As String
    ''' <summary>
    ''' This file is deleted after each test, so a test that does not write it finds no file. The
    ''' installed copy keeps this file name.
    ''' </summary>
    Private ReadOnly Chosen As String = Path.Combine(Path.GetTempPath(), "GarriNorTestLicense.xml")

    Public Sub New()
        ' The folder is three levels above the program's folder. xUnit builds this class for each
        ' test, so each test gets a freshly made, empty folder.
        ServiceFolder = Path.GetFullPath(Path.Combine(Global.LicenseInstaller.My.MyProject.Application.Info.DirectoryPath, "../../../ProgramData/GarriNorService"))
        Directory.CreateDirectory(ServiceFolder)
        Main = Global.LicenseInstaller.My.MyProject.Forms.frmMain
        Main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
        File.Delete(Chosen)
        ' Removes the whole ProgramData folder above the service folder, installed copies
        ' included.
        Directory.Delete(Path.GetDirectoryName(ServiceFolder), True)
    End Sub

    Private Function Press(ByVal Button As Button) As List(Of String)
        Return CloseDialogs(Main, AddressOf Button.PerformClick)
    End Function

    <Fact>
    Public Sub StartShowsTheInstructionFileBoxAndButtons()
        Assert.Equal("GarriNor License Installer", Main.Text)
        Assert.Contains("Save", Main.Label1.Text)
        Assert.True(Main.txtLicenseFile.Visible AndAlso Main.btnBrowse.Visible AndAlso Main.btnSave.Visible)
    End Sub

    <Fact>
    Public Sub SaveCopiesTheChosenFileAndASecondSaveOverwritesIt()
        Dim Installed As String = Path.Combine(ServiceFolder, "GarriNorTestLicense.xml")

        Main.ofd.FileName = Chosen
        File.WriteAllText(Chosen, "<License>1</License>")
        Assert.EndsWith(": License file installed", Press(Main.btnSave).Single())
        Assert.Equal("<License>1</License>", File.ReadAllText(Installed))

        ' The second save succeeds over the existing copy and replaces its contents.
        File.WriteAllText(Chosen, "<License>2</License>")
        Assert.EndsWith(": License file installed", Press(Main.btnSave).Single())
        Assert.Equal("<License>2</License>", File.ReadAllText(Installed))
    End Sub

    <Fact>
    Public Sub SaveOfAMissingFileShowsTheErrorAndCopiesNothing()
        Main.ofd.FileName = Chosen

        ' The message shown is the copy's error, and the service folder stays empty.
        Assert.DoesNotContain("License file installed", Press(Main.btnSave).Single())
        Assert.Empty(Directory.GetFiles(ServiceFolder))
    End Sub

    <Fact>
    Public Sub BrowseCancelledSaysNoFileSelected()
        ' Under Mono the file dialog is a form too, so it is the first window seen, and closing it
        ' cancels the browse. The message about the cancelled browse is the second entry.
        Dim Seen As List(Of String) = Press(Main.btnBrowse)

        Assert.Equal(2, Seen.Count)
        Assert.EndsWith(": No file selected", Seen(1))
        Assert.Equal("", Main.txtLicenseFile.Text)
    End Sub

End Class
