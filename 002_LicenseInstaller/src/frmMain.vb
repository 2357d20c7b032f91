' Lets the user pick an XML license file and copies it into a GarriNorService folder under a
' ProgramData directory three levels above the application folder. Save copies whatever file name
' the dialog last held after Browse.
Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' Set on form load and ends in a backslash, so a file name can be appended directly.
    ''' </summary>
    Dim AppDataPath As String = ""

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        Try
            ofd.DefaultExt = ".xml"
            ofd.Filter = "License File (*.xml)|*.xml"
            ofd.ShowDialog()
            If ofd.FileName = "" Then
                MsgBox("No file selected")
                Return
            End If

            If System.IO.File.Exists(ofd.FileName) Then
                txtLicenseFile.Text = ofd.FileName
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' For example, C:\A\B\C\D resolves to C:\A\ProgramData.
        AppDataPath = Path.GetFullPath(Path.Combine(My.Application.Info.DirectoryPath, "..\..\..\ProgramData"))
        AppDataPath = AppDataPath + "\GarriNorService\"


    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try

            ' True overwrites an existing license of the same name.
            File.Copy(ofd.FileName, AppDataPath & Path.GetFileName(ofd.FileName), True)
            MsgBox("License file installed")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
